Namespace CsBill
Partial Class frmSikin
    Inherits CsBill.frmBase

    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Protected Friend WithEvents LButton1 As ElreNix.LButton
    Friend WithEvents PanelNyukin As System.Windows.Forms.Panel
    Friend WithEvents LabelD22 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents LabelD21 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents LabelD20 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents LabelD19 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents LabelD18 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents LabelD17 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LabelD16 As System.Windows.Forms.Label
    Friend WithEvents LTextBox10 As ElreNix.LTextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker4 As ElreNix.LDateTimePicker
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents LComboBox4 As ElreNix.LComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents LComboBox3 As ElreNix.LComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Protected Friend WithEvents LButton2 As ElreNix.LButton
    Friend WithEvents LTextBox12 As ElreNix.LTextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents LTextBox11 As ElreNix.LTextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents PanelSeikyu As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents LabelD23 As System.Windows.Forms.Label
    Friend WithEvents LabelD24 As System.Windows.Forms.Label
    Friend WithEvents LabelD30 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents LabelD29 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents LabelD28 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents LabelD27 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents LabelD26 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents LabelD25 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents LabelD38 As System.Windows.Forms.Label
    Friend WithEvents LabelD37 As System.Windows.Forms.Label
    Friend WithEvents LabelD36 As System.Windows.Forms.Label
    Friend WithEvents LabelD35 As System.Windows.Forms.Label
    Friend WithEvents LabelD34 As System.Windows.Forms.Label
    Friend WithEvents LabelD33 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents LabelD32 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents LabelD31 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents PanelKoza As System.Windows.Forms.Panel
    Friend WithEvents LTextBox17 As ElreNix.LTextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents LTextBox16 As ElreNix.LTextBox
End Class
End Namespace
