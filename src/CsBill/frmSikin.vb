' Declares the designer-side fields of the frmSikin form, which derives from CsBill.frmBase:
' labels, DataGridView check box and text columns, and an ElreNix combo box, all Friend
' WithEvents. It also holds the form's private state: two Shared lists of CsBillZeiClass and
' CsBillKozaClass, per-instance combo data lists, ItiranClass lists and a single ItiranClass, an
' integer list, printer and file name strings and the Integer actCheckNo. No methods appear here,
' and every field starts as Nothing or zero until other code assigns it.
Imports ElreNix

Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSikin
    Inherits CsBill.frmBase

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves any
    ''' Handles-clause handlers in this class from the old control to the new one.
    ''' </summary>
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents LabelD58 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents LabelD57 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents LabelD56 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents LabelD55 As System.Windows.Forms.Label
    ''' <summary>
    ''' Column9 and Column8 are check box columns and the rest are text columns, so code that reads
    ''' their cells must expect check state rather than text.
    ''' </summary>
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' VB accepts Japanese identifiers. This field is distinct from 商品名DataGridViewTextBoxColumn
    ''' further down, so code that touches one column does not reach the other.
    ''' </summary>
    Friend WithEvents 商品名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' Distinct from 伝票番号DataGridViewTextBoxColumn further down. Renaming or removing either one
    ''' affects only the code that names that exact field.
    ''' </summary>
    Friend WithEvents 伝票番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This second set of columns is separate from the Column1 to Column9 set, so changing a column
    ''' in one set does nothing to the other.
    ''' </summary>
    Friend WithEvents 対象DataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents 日付DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 農家顧客名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 区分DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 金額DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 消費税額DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 備考DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 確認DataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents 伝票番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 格納NoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 農家顧客コードDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 区分コードDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents キーDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The full ElreNix name is written out, so this field does not depend on the Imports line.
    ''' </summary>
    Friend WithEvents LComboBox6 As ElreNix.LComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label

    '
    Private Shared datZei As List(Of CsBillZeiClass)
    ''' <summary>
    ''' Shared like datZei, so the same rules hold: one list for all instances, and Nothing until
    ''' assigned.
    ''' </summary>
    Private Shared datKoza As List(Of CsBillKozaClass)
    '
    Dim cmbNyukin As List(Of ElreNix.LComboData)
    ''' <summary>
    ''' At class level, Dim declares a Private field, as with cmbNyukin above. Unlike the Shared
    ''' lists, each form instance has its own list.
    ''' </summary>
    Dim cmbSyukin As List(Of ElreNix.LComboData)
    '
    Private aryItiran As List(Of ItiranClass)
    ''' <summary>
    ''' This is one ItiranClass reference kept apart from the aryItiran list. It is Nothing until
    ''' assigned, so code that uses its members must assign it first.
    ''' </summary>
    Private inpItiran As ItiranClass
    '
    Private aryNo As List(Of Integer)
    '
    '帳票関連
    Private actPrinter As String
    ''' <summary>
    ''' Like actPrinter, this is Nothing until set, and calling string methods on it before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Private actFileName As String
    '
    Private aryCheck As List(Of ItiranClass)
    ''' <summary>
    ''' Starts at zero until set.
    ''' </summary>
    Private actCheckNo As Integer
    '

End Class
End Namespace
