Namespace CsBill
Partial Class frmSikin
    Inherits CsBill.frmBase

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker1 As ElreNix.LDateTimePicker
    Friend WithEvents LabelKub As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker2 As ElreNix.LDateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LTextBox1 As ElreNix.LTextBox
    Friend WithEvents LabelD1 As System.Windows.Forms.Label
    Friend WithEvents LCheckBox1 As ElreNix.LCheckBox
    Friend WithEvents LCheckBox2 As ElreNix.LCheckBox
    Friend WithEvents LCheckBox4 As ElreNix.LCheckBox
    Friend WithEvents LCheckBox5 As ElreNix.LCheckBox
    Friend WithEvents LCheckBox6 As ElreNix.LCheckBox
    Friend WithEvents LCheckBox7 As ElreNix.LCheckBox
    Friend WithEvents LDGV As ElreNix.LReadonlyDataGridView
    Friend WithEvents PanelUriage As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LTextBox2 As ElreNix.LTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelD2 As System.Windows.Forms.Label
    Friend WithEvents LComboBox1 As ElreNix.LComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker3 As ElreNix.LDateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelD8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LabelD7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelD6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LabelD5 As System.Windows.Forms.Label
    Friend WithEvents LabelD4 As System.Windows.Forms.Label
    Friend WithEvents LabelD3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LabelD11 As System.Windows.Forms.Label
    Friend WithEvents LTextBox3 As ElreNix.LTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LTextBox8 As ElreNix.LTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LTextBox7 As ElreNix.LTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LTextBox6 As ElreNix.LTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LTextBox4 As ElreNix.LTextBox
    Friend WithEvents LTextBox9 As ElreNix.LTextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents LTextBox5 As ElreNix.LTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LComboBox2 As ElreNix.LComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LabelD12 As System.Windows.Forms.Label
    Friend WithEvents LabelD15 As System.Windows.Forms.Label
    Friend WithEvents LabelD14 As System.Windows.Forms.Label
    Friend WithEvents LabelD13 As System.Windows.Forms.Label

End Class
End Namespace
