Namespace CsBill
Partial Class frmSikin
    Inherits CsBill.frmBase

    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents LTextBox15 As ElreNix.LTextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents LTextBox14 As ElreNix.LTextBox
    Friend WithEvents LabelD45 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents LabelD44 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents LabelD43 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents LabelD42 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents LabelD41 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents LabelD40 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents LabelD39 As System.Windows.Forms.Label
    Friend WithEvents LTextBox13 As ElreNix.LTextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents LabelD46 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents LabelD47 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents LabelD48 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents LabelD49 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents LabelD50 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents LabelD51 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents LabelD52 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents LabelD53 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Protected Friend WithEvents LButton3 As ElreNix.LButton
    Friend WithEvents LabelD54 As System.Windows.Forms.Label
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents DS As System.Data.DataSet
    Friend WithEvents Itiran As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents LTextBox18 As ElreNix.LTextBox
    Friend WithEvents LComboBox5 As ElreNix.LComboBox
    Friend WithEvents LTextBox20 As ElreNix.LTextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents LTextBox19 As ElreNix.LTextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents LabelD65 As System.Windows.Forms.Label
    Friend WithEvents LabelD64 As System.Windows.Forms.Label
    Friend WithEvents LabelD63 As System.Windows.Forms.Label
    Friend WithEvents LabelD62 As System.Windows.Forms.Label
    Friend WithEvents LabelD61 As System.Windows.Forms.Label
    Friend WithEvents LabelD60 As System.Windows.Forms.Label
    Friend WithEvents LabelD59 As System.Windows.Forms.Label
End Class
End Namespace
