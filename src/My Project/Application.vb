Imports ElreNix
Imports CsBill

Namespace My
    ''' <summary>
    ''' The start of the program: the partial of My.MyApplication that Visual Studio keeps in
    ''' My Project. The compiler's My template supplies Main, which runs frmMain.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New frmMain
        End Sub

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            LoadSettings(DalbedexFuncClass.GetExeFolder())
        End Sub

        ''' <summary>
        ''' Reads CsBill.exe.xml and CsBill_only.exe.xml from the folder. A missing file leaves the
        ''' defaults (設定 writes it); a file that cannot be read is reported and the rest still
        ''' starts.
        ''' </summary>
        Friend Shared Sub LoadSettings(ByVal folder As String)
            CsBillCommonClass.MyXMLData = New CsBillXMLClass(folder)
            CsBillCommonClass.MyXMLData2 = New CsBillXMLClass2(folder)
            For Each read As Func(Of DalbedexFuncClass.RetCode) In New Func(Of DalbedexFuncClass.RetCode)() {AddressOf CsBillCommonClass.MyXMLData.Read, AddressOf CsBillCommonClass.MyXMLData2.Read}
                Try
                    read()
                Catch ex As Exception
                    DalbedexFuncClass.MesDisp(DalbedexFuncClass.MesKubun.Err, ex.Message, "設定読込")
                End Try
            Next

            ' As 設定 does after saving: an empty log folder leaves logging off.
            DalbedexFuncClass.MyLogName = ""
            If Not String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.LogFolder) Then
                DalbedexFuncClass.MyLogName = IO.Path.Combine(CsBillCommonClass.MyXMLData.LogFolder, "B")
            End If
            DalbedexFuncClass.MyEXEVersion = GetType(frmMain).Assembly.GetName().Version.ToString()
        End Sub

    End Class
End Namespace
