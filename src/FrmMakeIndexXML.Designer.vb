<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMakeIndexXML
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optC As System.Windows.Forms.RadioButton
    Friend WithEvents optD As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDC As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtNumber01 As System.Windows.Forms.TextBox
    Friend WithEvents lblNumber01 As System.Windows.Forms.Label
    Friend WithEvents lblNumber03 As System.Windows.Forms.Label
    Friend WithEvents lblNumber02 As System.Windows.Forms.Label
    Friend WithEvents txtNumber05 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber04 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber03 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber02 As System.Windows.Forms.TextBox
    Friend WithEvents txtStringA As System.Windows.Forms.TextBox
    Friend WithEvents lblStringA As System.Windows.Forms.Label
    Friend WithEvents lblNumber10 As System.Windows.Forms.Label
    Friend WithEvents lblNumber09 As System.Windows.Forms.Label
    Friend WithEvents lblNumber08 As System.Windows.Forms.Label
    Friend WithEvents lblNumber07 As System.Windows.Forms.Label
    Friend WithEvents lblNumber06 As System.Windows.Forms.Label
    Friend WithEvents lblNumber05 As System.Windows.Forms.Label
    Friend WithEvents lblNumber04 As System.Windows.Forms.Label
    Friend WithEvents txtNumber10 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber09 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber08 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber07 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber06 As System.Windows.Forms.TextBox
    Friend WithEvents txtStringJ As System.Windows.Forms.TextBox
    Friend WithEvents txtStringI As System.Windows.Forms.TextBox
    Friend WithEvents txtStringH As System.Windows.Forms.TextBox
    Friend WithEvents txtStringG As System.Windows.Forms.TextBox
    Friend WithEvents txtStringF As System.Windows.Forms.TextBox
    Friend WithEvents txtStringE As System.Windows.Forms.TextBox
    Friend WithEvents txtStringD As System.Windows.Forms.TextBox
    Friend WithEvents txtStringC As System.Windows.Forms.TextBox
    Friend WithEvents txtStringB As System.Windows.Forms.TextBox
    Friend WithEvents txtYobi As System.Windows.Forms.TextBox
    Friend WithEvents lblYobi As System.Windows.Forms.Label
    Friend WithEvents txtFacilityName As System.Windows.Forms.TextBox
    Friend WithEvents lblFacilityName As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupD1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboDesignCode As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesignCode As System.Windows.Forms.Label
    Friend WithEvents ComboDesignContents As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesignContents As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents txtOrderPost As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderPost As System.Windows.Forms.Label
    Friend WithEvents cmdFolder As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents txtSouth As System.Windows.Forms.TextBox
    Friend WithEvents lblSouth As System.Windows.Forms.Label
    Friend WithEvents txtNorth As System.Windows.Forms.TextBox
    Friend WithEvents lblNorth As System.Windows.Forms.Label
    Friend WithEvents txtEast As System.Windows.Forms.TextBox
    Friend WithEvents lblEast As System.Windows.Forms.Label
    Friend WithEvents txtWest As System.Windows.Forms.TextBox
    Friend WithEvents lblWest As System.Windows.Forms.Label
    Friend WithEvents txtContents As System.Windows.Forms.TextBox
    Friend WithEvents lblContents As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtDateTo As System.Windows.Forms.TextBox
    Friend WithEvents lblDateTo As System.Windows.Forms.Label
    Friend WithEvents txtDateFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblDateFrom As System.Windows.Forms.Label
    Friend WithEvents txtContractNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblContractNumber As System.Windows.Forms.Label
    Friend WithEvents txtWorkName As System.Windows.Forms.TextBox
    Friend WithEvents ｌｂｌWorkName As System.Windows.Forms.Label
    Friend WithEvents lblStringJ As System.Windows.Forms.Label
    Friend WithEvents lblStringI As System.Windows.Forms.Label
    Friend WithEvents lblStringH As System.Windows.Forms.Label
    Friend WithEvents lblStringG As System.Windows.Forms.Label
    Friend WithEvents lblStringF As System.Windows.Forms.Label
    Friend WithEvents lblStringE As System.Windows.Forms.Label
    Friend WithEvents lblStringD As System.Windows.Forms.Label
    Friend WithEvents lblStringC As System.Windows.Forms.Label
    Friend WithEvents lblStringB As System.Windows.Forms.Label
    Friend WithEvents GroupD2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupC1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOrderYear As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderYear As System.Windows.Forms.Label
    Friend WithEvents ComboKindC As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboFieldC As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyNameC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOrderPostC As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderPostC As System.Windows.Forms.Label
    Friend WithEvents cmdFolderC As System.Windows.Forms.Button
    Friend WithEvents txtFolderC As System.Windows.Forms.TextBox
    Friend WithEvents lblFolderC As System.Windows.Forms.Label
    Friend WithEvents txtSouthC As System.Windows.Forms.TextBox
    Friend WithEvents lblSouthC As System.Windows.Forms.Label
    Friend WithEvents txtNorthC As System.Windows.Forms.TextBox
    Friend WithEvents lblNorthC As System.Windows.Forms.Label
    Friend WithEvents txtEastC As System.Windows.Forms.TextBox
    Friend WithEvents lblEastC As System.Windows.Forms.Label
    Friend WithEvents txtWestC As System.Windows.Forms.TextBox
    Friend WithEvents lblWestC As System.Windows.Forms.Label
    Friend WithEvents txtContentsC As System.Windows.Forms.TextBox
    Friend WithEvents lblContentsC As System.Windows.Forms.Label
    Friend WithEvents txtAddressC As System.Windows.Forms.TextBox
    Friend WithEvents lblAddressC As System.Windows.Forms.Label
    Friend WithEvents txtDateToC As System.Windows.Forms.TextBox
    Friend WithEvents lblDateToC As System.Windows.Forms.Label
    Friend WithEvents txtDateFromC As System.Windows.Forms.TextBox
    Friend WithEvents lblDateFromC As System.Windows.Forms.Label
    Friend WithEvents txtContractNumberC As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtWorkNameC As System.Windows.Forms.TextBox
    Friend WithEvents ｌｂｌWorkNameC As System.Windows.Forms.Label
    Friend WithEvents DateTimeFromD As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeToD As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeToC As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeFromC As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboJigyoShubetsuC As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesignKindC As System.Windows.Forms.Label
    Friend WithEvents ComboJigyoShubetsu As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesignKind As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdOrderYear As System.Windows.Forms.Button
End Class
