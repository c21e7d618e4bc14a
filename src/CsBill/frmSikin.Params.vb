' Keeps the form's mode and filter state in step with its controls. Each filter setter stores its
' value and mirrors it into a control. When the value changed and first is False, the setter also
' clears the loaded list through InitData(ClearState.Data). The background-mode setter works under
' the bSync lock: for every mode but None it shows a status message, turns Progress on and starts
' the BW worker. Init either lays out panels and grid columns on load, or resets everything and
' starts the GetBaseData background run; InitData clears state in layers chosen by a ClearState
' threshold.
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

    ''' <summary>
    ''' Every assignment redraws both the mode display and the data, even when the value is
    ''' unchanged.
    ''' </summary>
    Private Property SyoriMode As ENUM_SYORI
        Get
            Return Me.smode
        End Get
        Set(value As ENUM_SYORI)
            Me.smode = value
            Me.DispSyori()
            Me.DispData()
        End Set
    End Property

    ''' <summary>
    ''' No change test is made here, so every assignment redraws the switch display.
    ''' </summary>
    Private Property KirikaeMode As ENUM_KIRIKAE
        Get
            Return Me.kmode
        End Get
        Set(value As ENUM_KIRIKAE)
            Me.kmode = value
            Me.DispKirikae(True)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes share the bSync lock, so a reader blocks until a setter has stored the mode
    ''' and started the worker.
    ''' </summary>
    Private Property BackgroundMode As ENUM_BACKGROUND
        Get
            SyncLock Me.bSync
                Return Me.bmode
            End SyncLock
        End Get
        Set(value As ENUM_BACKGROUND)
            SyncLock Me.bSync
                Dim oldmode As ENUM_BACKGROUND = Me.bmode
                Me.bmode = value
                ' Going back to None turns progress off and empties aryCheck when it exists.
                If Me.bmode = ENUM_BACKGROUND.None Then
                    Me.Progress = False
                    If Me.aryCheck IsNot Nothing Then Me.aryCheck.Clear()
                Else
                    ' The >= tests depend on the enum order, PutYayoi above PrintUriage above
                    ' CreateUriage; reordering the enum changes which message is shown.
                    If Me.bmode >= ENUM_BACKGROUND.PutYayoi Then
                        Me.LabelMsg.Text = "ただいま出力中です"
                    ElseIf Me.bmode >= ENUM_BACKGROUND.PrintUriage Then
                        ' Entering a print mode requires aryNo to hold at least one slip number,
                        ' since element 0 is read for the message.
                        Dim lDenNo As Integer = aryNo(0)
                        Me.LabelMsg.Text = String.Format("ただいま印刷中です［{0}］", DenNoToStr(lDenNo))
                    ElseIf Me.bmode >= ENUM_BACKGROUND.CreateUriage Then
                        ' Entering a create mode requires actCheckNo to be a valid index into
                        ' aryCheck.
                        Dim iKoza As Integer = Me.aryCheck(Me.actCheckNo).Koza.No
                        Dim iMeisai As Short = Me.aryCheck(Me.actCheckNo).Koza.MeisaiNo
                        ' Example: account 12 with detail number 7 shows DenNoToStr(12) followed
                        ' by "-007", because {1:000} pads the detail number to three digits.
                        Me.LabelMsg.Text = String.Format("ただいま作成中です［{0}-{1:000}］", DenNoToStr(iKoza), iMeisai)
                    Else
                        ' Any mode ordered below CreateUriage gets the generic data-access
                        ' message.
                        Me.LabelMsg.Text = "ただいまデータアクセス中です"
                    End If
                    Me.Progress = True
                    ' Only GetItiran empties the loaded list before the worker starts, so that run
                    ' fills the list from empty.
                    If Me.bmode = ENUM_BACKGROUND.GetItiran Then
                        Me.InitData(ClearState.Data)
                    End If
                    ' BackgroundWorker.RunWorkerAsync throws while the worker is still busy, so a
                    ' non-None mode may only be set after the previous run has finished.
                    Me.BW.RunWorkerAsync()
                End If
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property over pDay, keyed by ENUM_HANI. Date.MinValue as the start or
    ''' Date.MaxValue as the end stands for an open bound and blanks the matching picker.
    ''' </summary>
    Default Friend Property ParamDay(kub As ENUM_HANI) As Date
        Get
            Return Me.pDay(kub)
        End Get
        Set(value As Date)
            ' The change test is taken before the store, so InitData runs only when the date
            ' really moved.
            Dim flg As Boolean = Not Me.pDay(kub).Equals(value)
            Me.pDay(kub) = value
            ' Any key other than Kaisi is treated as the end date and drives the second picker.
            If kub = ENUM_HANI.Kaisi Then
                If Me.pDay(kub).Equals(Date.MinValue) Then
                    Me.LDateTimePicker1.Value = Nothing
                Else
                    Me.LDateTimePicker1.Value = Me.pDay(kub)
                End If
            Else
                If Me.pDay(kub).Equals(Date.MaxValue) Then
                    Me.LDateTimePicker2.Value = Nothing
                Else
                    Me.LDateTimePicker2.Value = Me.pDay(kub)
                End If
            End If
            If flg AndAlso Not Me.first Then
                Me.InitData(ClearState.Data)
            End If
        End Set
    End Property

    Private Property ParamNouka As Integer
        Get
            Return Me.pCode
        End Get
        Set(value As Integer)
            Dim flg As Boolean = Not (Me.pCode = value)
            Me.pCode = value
            ' The label's current text is the default, so an unchanged code keeps the name already
            ' shown.
            Dim name As String = Me.LabelD1.Text
            If flg Then
                ' A non-zero code is looked up and replaced by the row's NID. An unknown code
                ' falls back to 0 with an empty name.
                If Me.pCode <> 0 Then
                    Dim row As DataRow = CsBillFuncClass.GetNouka(value, True)
                    If row IsNot Nothing Then
                        Me.pCode = CInt(row("NID"))
                        name = RTrim(row("農家名").ToString)
                    Else
                        Me.pCode = 0
                        name = ""
                    End If
                Else
                    name = ""
                End If
            End If
            ' The "#" format renders 0 as an empty string, so a cleared code leaves the box blank.
            Me.LTextBox1.Text = Me.pCode.ToString("#")
            Me.LabelD1.Text = name
            If flg AndAlso Not Me.first Then
                Me.InitData(ClearState.Data)
            End If
        End Set
    End Property

    Private Property ParamKoza As Integer
        Get
            Return Me.pKoza
        End Get
        Set(value As Integer)
            Dim flg As Boolean = Not (Me.pKoza = value)
            Me.pKoza = value
            ' The combo box is driven through SelectedValue, so pKoza must match one of its bound
            ' values for an item to be selected.
            Me.LComboBox6.SelectedValue = Me.pKoza
            If flg AndAlso Not Me.first Then
                Me.InitData(ClearState.Data)
            End If
        End Set
    End Property

    ''' <summary>
    ''' One include flag per processing kind. A kind outside the six cases below is stored, but no
    ''' check box shows it.
    ''' </summary>
    Private Property ParamKubun(kub As ENUM_SYORI) As Boolean
        Get
            Return Me.pKubun(kub)
        End Get
        Set(value As Boolean)
            Dim flg As Boolean = Not (Me.pKubun(kub) = value)
            Me.pKubun(kub) = value
            Select Case kub
                Case ENUM_SYORI.Uriage
                    Me.LCheckBox1.Checked = Me.pKubun(kub)
                Case ENUM_SYORI.Nyukin
                    Me.LCheckBox2.Checked = Me.pKubun(kub)
                Case ENUM_SYORI.Siire
                    Me.LCheckBox4.Checked = Me.pKubun(kub)
                Case ENUM_SYORI.Syukin
                    Me.LCheckBox5.Checked = Me.pKubun(kub)
                Case ENUM_SYORI.Sikiri
                    Me.LCheckBox6.Checked = Me.pKubun(kub)
                Case ENUM_SYORI.Kouza
                    Me.LCheckBox7.Checked = Me.pKubun(kub)
            End Select
            If flg AndAlso Not Me.first Then
                Me.InitData(ClearState.Data)
            End If
        End Set
    End Property

    ''' <summary>
    ''' cno picks the target. GetBaseData sets the filter farmer, the three input kinds load the
    ''' farmer row into inpItiran, and any other cno is ignored.
    ''' </summary>
    Private WriteOnly Property DataNouka(cno As Integer) As Integer
        Set(value As Integer)
            Select Case cno
                Case ENUM_GETDATA.GetBaseData
                    Me.ParamNouka = value
                Case ENUM_GETDATA.InputUriage, _
                     ENUM_GETDATA.InputNyukin, _
                     ENUM_GETDATA.InputKouza
                    ' The old code is compared before SetMember overwrites it.
                    Dim flg As Boolean = Not (Me.inpItiran.Nouka.Code = value)
                    Dim row As DataRow = Nothing
                    ' A zero code passes Nothing to SetMember.
                    If value <> 0 Then
                        row = CsBillFuncClass.GetNouka(value, True)
                    End If
                    Me.inpItiran.Nouka.SetMember(row)
                    Select Case cno
                        Case ENUM_GETDATA.InputUriage
                            ' Only a new farmer copies SiireTorihiki (when SyoriMode is Siire) or
                            ' HanbaiTorihiki into Uriage.Genkin, recomputes tax and redraws the
                            ' whole sales input. The same farmer only refreshes the farmer fields.
                            If flg Then
                                If Me.SyoriMode = ENUM_SYORI.Siire Then
                                    Me.inpItiran.Uriage.Genkin = Me.inpItiran.Nouka.SiireTorihiki
                                Else
                                    Me.inpItiran.Uriage.Genkin = Me.inpItiran.Nouka.HanbaiTorihiki
                                End If
                                UriageClass.SetZei(Me.inpItiran, Me.inpItiran.Uriage.Zeiritu)
                                Me.DispData_Uriage()
                            Else
                                Me.DispNouka_Uriage()
                            End If
                        Case ENUM_GETDATA.InputNyukin
                            Me.DispNouka_Nyukin()
                        Case ENUM_GETDATA.InputKouza
                            Me.DispNouka_Koza()
                    End Select
                Case Else
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The item kind comes from the text box of the matching input area. A lookup happens only for
    ''' a non-zero code whose kind is a defined EnumSyohin value; otherwise SetMember receives
    ''' Nothing.
    ''' </summary>
    Private WriteOnly Property DataSyohin(cno As Integer) As Integer
        Set(value As Integer)
            If cno = ENUM_GETDATA.SyohinUriage OrElse _
               cno = ENUM_GETDATA.SyohinKouza Then
                Dim knd As Short
                Select Case cno
                    Case ENUM_GETDATA.SyohinUriage
                        ' CShort throws OverflowException when the parsed number lies outside the
                        ' Short range.
                        knd = CShort(StrToL(Me.LTextBox3.Text))
                    Case ENUM_GETDATA.SyohinKouza
                        knd = CShort(StrToL(Me.LTextBox14.Text))
                End Select
                Dim flg As Boolean = False
                ' A change in either the kind or the code counts as a new item.
                If Me.inpItiran.Syohin.Kubun <> knd Then flg = True
                If Me.inpItiran.Syohin.Code <> value Then flg = True
                Dim row As DataRow = Nothing
                If value <> 0 AndAlso _
                   [Enum].IsDefined(GetType(CsBillFuncClass.EnumSyohin), knd) Then
                    row = CsBillFuncClass.GetSyohin(CType(knd, CsBillFuncClass.EnumSyohin), value, True)
                End If
                Me.inpItiran.Syohin.SetMember(row, Me.SyoriMode)
                ' Only a changed item that was found resets the tax rate and then the unit price.
                ' The rate is looked up from datZei by the slip date Hiduke and the item's
                ' ZeiKubun.
                If flg AndAlso row IsNot Nothing Then
                    Me.inpItiran.Uriage.Zeiritu = CsBillZeiClass.FindZeiritu(Me.datZei, Me.inpItiran.Uriage.Hiduke, Me.inpItiran.Syohin.ZeiKubun)
                    UriageClass.SetTanka(Me.inpItiran)
                End If
                Select Case cno
                    Case ENUM_GETDATA.SyohinUriage
                        Me.DispSyohin_Uriage()
                        ' Only the sales path calls SetInput after redrawing.
                        Me.SetInput()
                    Case ENUM_GETDATA.SyohinKouza
                        Me.DispSyohin_Koza()
                    Case Else
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps the binding source's current row to aryItiran through the row's 格納No column. No current
    ''' row or an out-of-range index returns a fresh empty ItiranClass, never Nothing.
    ''' </summary>
    Private ReadOnly Property ActiveData As ItiranClass
        Get
            Dim rtnVal As New ItiranClass
            Dim pos As Integer = Me.BS.Position
            Dim row As DataRow = Nothing
            If pos >= 0 AndAlso pos < Me.BS.Count Then
                row = CType(Me.BS(pos), DataRowView).Row
            End If
            If row IsNot Nothing Then
                Dim idx As Integer = CInt(row("格納No"))
                If idx >= 0 AndAlso idx < Me.aryItiran.Count Then
                    rtnVal = Me.aryItiran(idx)
                End If
            End If
            Return rtnVal
        End Get
    End Property

    Private Sub Init(load As Boolean)
        If load Then
            With Me.PanelNyukin
                ' The Nyukin, Seikyu and Koza panels are stacked at PanelUriage's location and
                ' anchored bottom-left, so all four occupy the same spot.
                .Location = Me.PanelUriage.Location
                .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            End With
            With Me.PanelSeikyu
                .Location = Me.PanelUriage.Location
                .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            End With
            With Me.PanelKoza
                .Location = Me.PanelUriage.Location
                .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            End With
            'グリッドの列削除
            While Me.LDGV.ColumnCount > Me.DispColumnCount
                ' Trailing columns are removed until DispColumnCount remain; a grid that already
                ' has that many or fewer is left as is.
                Me.LDGV.Columns.RemoveAt(Me.LDGV.ColumnCount - 1)
            End While
        Else
            Me.InitData(ClearState.All)
            ' After the full reset, the base data is loaded in the background.
            Me.BackgroundMode = ENUM_BACKGROUND.GetBaseData
        End If
    End Sub
    ''' <summary>
    ''' Each block runs when kub is at or below its level, so a lower ClearState value runs more
    ''' blocks.
    ''' </summary>
    Private Sub InitData(kub As ClearState)
        If kub <= ClearState.All Then
            Me.SyoriMode = ENUM_SYORI.Uriage
        End If
        ' While first is False, each changed parameter setter below also calls
        ' InitData(ClearState.Data) itself.
        If kub <= ClearState.Param Then
            Me.ParamDay(ENUM_HANI.Kaisi) = Date.MinValue
            Me.ParamDay(ENUM_HANI.Syuryo) = Date.MaxValue
            Me.ParamNouka = 0
            Me.ParamKubun(ENUM_SYORI.Uriage) = True
            Me.ParamKubun(ENUM_SYORI.Nyukin) = True
            Me.ParamKubun(ENUM_SYORI.Siire) = True
            Me.ParamKubun(ENUM_SYORI.Syukin) = True
            Me.ParamKubun(ENUM_SYORI.Sikiri) = True
            Me.ParamKubun(ENUM_SYORI.Kouza) = True
        End If
        If kub <= ClearState.Data Then
            If Me.aryItiran Is Nothing Then
                Me.aryItiran = New List(Of ItiranClass)
            Else
                Me.aryItiran.Clear()
            End If
            ' The grid is suspended while its backing table is emptied and resumed afterwards.
            Me.LDGV.GridSuspend()
            With Me.DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            Me.LDGV.GridResume(False)
            Me.getFlag = False
            ' SyoriMode is set to Uriage again here, which triggers another redraw.
            Me.SyoriMode = ENUM_SYORI.Uriage
        End If
        If kub <= ClearState.Input Then
            If Me.inpItiran Is Nothing Then
                Me.inpItiran = New ItiranClass
            Else
                ' inpItiran is created only the first time; after that it is reinitialised for the
                ' current mode.
                Me.inpItiran.Init(Me.SyoriMode)
            End If
            Me.DispData()
        End If
    End Sub
End Class
End Namespace
