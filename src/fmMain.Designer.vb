Partial Class fmMain
    Inherits System.Windows.Forms.Form

    'NOTE: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmMain))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.cmdUpdateProg = New System.Windows.Forms.Button()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.tabMode = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdOther = New System.Windows.Forms.Button()
        Me.lblNRTotalAmt = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.lblIouTotalAmt = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdQueryI = New System.Windows.Forms.Button()
        Me.cmdQueryH = New System.Windows.Forms.Button()
        Me.cmdQueryG = New System.Windows.Forms.Button()
        Me.cmdQueryF = New System.Windows.Forms.Button()
        Me.cmdQueryE = New System.Windows.Forms.Button()
        Me.cmdQueryD = New System.Windows.Forms.Button()
        Me.cmdQueryC = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtQueryDateE = New System.Windows.Forms.TextBox()
        Me.txtQueryDateB = New System.Windows.Forms.TextBox()
        Me.cmdQueryB = New System.Windows.Forms.Button()
        Me.cmdQueryA = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtFindCust = New System.Windows.Forms.TextBox()
        Me.cmdQueryCust = New System.Windows.Forms.Button()
        Me.cmdNewCust = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdQueryRecv = New System.Windows.Forms.Button()
        Me.chkDispPaidSale = New System.Windows.Forms.CheckBox()
        Me.cmdQuerySale = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtSinDateE = New System.Windows.Forms.TextBox()
        Me.txtSinDateB = New System.Windows.Forms.TextBox()
        Me.cmdAddSale = New System.Windows.Forms.Button()
        Me.txtSelectedCust = New System.Windows.Forms.TextBox()
        Me.cmdSelectCust = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdExportSIN = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSPODateE = New System.Windows.Forms.TextBox()
        Me.txtSPODateB = New System.Windows.Forms.TextBox()
        Me.cmdQuerySPO = New System.Windows.Forms.Button()
        Me.cmdAddSPO = New System.Windows.Forms.Button()
        Me.tabOrderSPO = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblSPONoTitle = New System.Windows.Forms.Label()
        Me.lblSPONo = New System.Windows.Forms.Label()
        Me.chkHideQtyIsZero = New System.Windows.Forms.CheckBox()
        Me.lblSPO_TotalAmt = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSPODate = New System.Windows.Forms.TextBox()
        Me.cmdSPODate = New System.Windows.Forms.Button()
        Me.cmdSaveSPO = New System.Windows.Forms.Button()
        Me.optCustOrder = New System.Windows.Forms.RadioButton()
        Me.optDeptStock = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSPORemark = New System.Windows.Forms.TextBox()
        Me.fgSPO = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.tabQuerySPO = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdExportSale = New System.Windows.Forms.Button()
        Me.cmdQuerySIN = New System.Windows.Forms.Button()
        Me.cmdDeleteSPO = New System.Windows.Forms.Button()
        Me.cmdUpdSPO = New System.Windows.Forms.Button()
        Me.cmdCopySPO = New System.Windows.Forms.Button()
        Me.fgSPOItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.fgSPOList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.tabSale = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdAddBySale_S = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cmdAddTax = New System.Windows.Forms.Button()
        Me.cmdDeleteSTK = New System.Windows.Forms.Button()
        Me.cmdAddSTK = New System.Windows.Forms.Button()
        Me.cmdSaveSale = New System.Windows.Forms.Button()
        Me.fgSale = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.plSale = New System.Windows.Forms.Panel()
        Me.chkNoCost = New System.Windows.Forms.CheckBox()
        Me.lblDueDate = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblNoteNo = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblTotalAmt = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtSlipTypeDscp = New System.Windows.Forms.TextBox()
        Me.cmdSlipType = New System.Windows.Forms.Button()
        Me.txtPayType = New System.Windows.Forms.TextBox()
        Me.cmdPayType = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtInvNo = New System.Windows.Forms.TextBox()
        Me.lblSInNo = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSuppName = New System.Windows.Forms.TextBox()
        Me.cmdCust = New System.Windows.Forms.Button()
        Me.label999 = New System.Windows.Forms.Label()
        Me.txtSINDate = New System.Windows.Forms.TextBox()
        Me.cmdSaleDate = New System.Windows.Forms.Button()
        Me.tabQuerySale = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdPrintInv = New System.Windows.Forms.Button()
        Me.cmdUpdateInvNo = New System.Windows.Forms.Button()
        Me.cmdReceipt = New System.Windows.Forms.Button()
        Me.plSaleQuery = New System.Windows.Forms.Panel()
        Me.chkNoCostQ = New System.Windows.Forms.CheckBox()
        Me.chkPaid = New System.Windows.Forms.CheckBox()
        Me.lblRemarkQ = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lblDueDateQ = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.lblNoteNoQ = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lblTotalAmtQ = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lblInvNoQ = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lblPayTypeQ = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblSlipTypeDscpQ = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblSinDateQ = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblSuppNameQ = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lblSinNoQ = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmdCopySale = New System.Windows.Forms.Button()
        Me.cmdDeleteSale = New System.Windows.Forms.Button()
        Me.cmdUpdateSale = New System.Windows.Forms.Button()
        Me.fgSaleItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.fgSaleList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.tabCust = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtCustNo = New System.Windows.Forms.TextBox()
        Me.grpRMTCust = New System.Windows.Forms.GroupBox()
        Me.cboStoreName = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cboStoreType = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cmdSaveCust = New System.Windows.Forms.Button()
        Me.lblCSales = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtRemark2 = New System.Windows.Forms.TextBox()
        Me.txtRemark1 = New System.Windows.Forms.TextBox()
        Me.txtCustMark = New System.Windows.Forms.TextBox()
        Me.txtBillAddr2 = New System.Windows.Forms.TextBox()
        Me.txtBillAddr1 = New System.Windows.Forms.TextBox()
        Me.txtEMail = New System.Windows.Forms.TextBox()
        Me.txtDept = New System.Windows.Forms.TextBox()
        Me.cboPayType = New System.Windows.Forms.ComboBox()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.txtBNo2 = New System.Windows.Forms.TextBox()
        Me.txtBNo1 = New System.Windows.Forms.TextBox()
        Me.txtFAX = New System.Windows.Forms.TextBox()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.txtCustSName = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.tabRECV = New C1.Win.C1Command.C1DockingTabPage()
        Me.plRecvO = New System.Windows.Forms.Panel()
        Me.optRecvRemark4 = New System.Windows.Forms.RadioButton()
        Me.optRecvRemark3 = New System.Windows.Forms.RadioButton()
        Me.optRecvRemark2 = New System.Windows.Forms.RadioButton()
        Me.optRecvRemark1 = New System.Windows.Forms.RadioButton()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtRecvRemark = New System.Windows.Forms.TextBox()
        Me.plPayMode1 = New System.Windows.Forms.Panel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtNoteNo = New System.Windows.Forms.TextBox()
        Me.txtNoteDate = New System.Windows.Forms.TextBox()
        Me.cmdNoteDate = New System.Windows.Forms.Button()
        Me.cboPayMode = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRecvAmt = New System.Windows.Forms.TextBox()
        Me.txtRecvDate = New System.Windows.Forms.TextBox()
        Me.cmdRecvDate = New System.Windows.Forms.Button()
        Me.cmdAddRecvO = New System.Windows.Forms.Button()
        Me.plPayMode2 = New System.Windows.Forms.Panel()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtBankNo = New System.Windows.Forms.TextBox()
        Me.txtBankRmk = New System.Windows.Forms.TextBox()
        Me.plRecvI = New System.Windows.Forms.Panel()
        Me.lblClearDate = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.lblNotPaid = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.lblSlipNo = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lblIouAmt = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.chkClearBill = New System.Windows.Forms.CheckBox()
        Me.lblInvNo = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lblCustName = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblIouDate = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblIouNo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cmdNotPaid = New System.Windows.Forms.Button()
        Me.cmdDeleteRecvO = New System.Windows.Forms.Button()
        Me.fgRecvO = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.fgRecvI = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.tabResult = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblSumTotal = New System.Windows.Forms.Label()
        Me.lblQueryDateE = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.lblQueryDateB = New System.Windows.Forms.Label()
        Me.lblQueryTitle = New System.Windows.Forms.Label()
        Me.fgQueryData = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.tabOther = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmdRefersh = New System.Windows.Forms.Button()
        Me.cmdSaveOrder = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUP = New System.Windows.Forms.Button()
        Me.fgSale_S = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.txtCustNameP = New System.Windows.Forms.TextBox()
        Me.cmdPickCust = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkNextLoginPWD = New System.Windows.Forms.CheckBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtLoginPWD = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cmdAddCust = New System.Windows.Forms.Button()
        Me.cmdDelteCust = New System.Windows.Forms.Button()
        Me.fgCust = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.tabInvSetting = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdInvE_VOID = New System.Windows.Forms.Button()
        Me.cmdTestInv = New System.Windows.Forms.Button()
        Me.txtInvPrintPort = New System.Windows.Forms.TextBox()
        Me.txtInvPrintType = New System.Windows.Forms.TextBox()
        Me.cmdInvPrintPort = New System.Windows.Forms.Button()
        Me.cmdInvPrint = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdInvE_SetNextBatch = New System.Windows.Forms.Button()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.tabMode.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabOrderSPO.SuspendLayout()
        CType(Me.fgSPO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabQuerySPO.SuspendLayout()
        CType(Me.fgSPOItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgSPOList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSale.SuspendLayout()
        CType(Me.fgSale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.plSale.SuspendLayout()
        Me.tabQuerySale.SuspendLayout()
        Me.plSaleQuery.SuspendLayout()
        CType(Me.fgSaleItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgSaleList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCust.SuspendLayout()
        Me.grpRMTCust.SuspendLayout()
        Me.tabRECV.SuspendLayout()
        Me.plRecvO.SuspendLayout()
        Me.plPayMode1.SuspendLayout()
        Me.plPayMode2.SuspendLayout()
        Me.plRecvI.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.fgRecvO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgRecvI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabResult.SuspendLayout()
        CType(Me.fgQueryData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOther.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.fgSale_S, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.fgCust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabInvSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.cmdUpdateProg)
        Me.pnlTop.Controls.Add(Me.lblVer)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1008, 40)
        Me.pnlTop.TabIndex = 5
        '
        'cmdUpdateProg
        '
        Me.cmdUpdateProg.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdateProg.Location = New System.Drawing.Point(142, 2)
        Me.cmdUpdateProg.Name = "cmdUpdateProg"
        Me.cmdUpdateProg.Size = New System.Drawing.Size(93, 37)
        Me.cmdUpdateProg.TabIndex = 21
        Me.cmdUpdateProg.Text = "更新版本"
        Me.cmdUpdateProg.UseVisualStyleBackColor = False
        '
        'lblVer
        '
        Me.lblVer.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblVer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVer.Location = New System.Drawing.Point(1, 2)
        Me.lblVer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(134, 35)
        Me.lblVer.TabIndex = 1
        Me.lblVer.Text = "進銷管理"
        Me.lblVer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(437, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(175, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "進銷管理"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 689)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1008, 41)
        Me.pnlBottom.TabIndex = 6
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(141, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(747, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(9, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(125, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(895, 1)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開主系統"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        '
        'tabPage
        '
        Me.tabPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabPage.Controls.Add(Me.tabMode)
        Me.tabPage.Controls.Add(Me.tabOrderSPO)
        Me.tabPage.Controls.Add(Me.tabQuerySPO)
        Me.tabPage.Controls.Add(Me.tabSale)
        Me.tabPage.Controls.Add(Me.tabQuerySale)
        Me.tabPage.Controls.Add(Me.tabCust)
        Me.tabPage.Controls.Add(Me.tabRECV)
        Me.tabPage.Controls.Add(Me.tabResult)
        Me.tabPage.Controls.Add(Me.tabOther)
        Me.tabPage.Controls.Add(Me.tabInvSetting)
        Me.tabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPage.Location = New System.Drawing.Point(0, 40)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.SelectedIndex = 9
        Me.tabPage.Size = New System.Drawing.Size(1008, 649)
        Me.tabPage.TabIndex = 7
        Me.tabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.tabPage.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Blue
        Me.tabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Blue
        '
        'tabMode
        '
        Me.tabMode.Controls.Add(Me.cmdOther)
        Me.tabMode.Controls.Add(Me.lblNRTotalAmt)
        Me.tabMode.Controls.Add(Me.Label55)
        Me.tabMode.Controls.Add(Me.lblIouTotalAmt)
        Me.tabMode.Controls.Add(Me.Label57)
        Me.tabMode.Controls.Add(Me.GroupBox4)
        Me.tabMode.Controls.Add(Me.GroupBox3)
        Me.tabMode.Controls.Add(Me.GroupBox2)
        Me.tabMode.Controls.Add(Me.GroupBox1)
        Me.tabMode.Location = New System.Drawing.Point(1, 31)
        Me.tabMode.Name = "tabMode"
        Me.tabMode.Size = New System.Drawing.Size(1006, 617)
        Me.tabMode.TabIndex = 0
        Me.tabMode.Text = "主選單"
        '
        'cmdOther
        '
        Me.cmdOther.Location = New System.Drawing.Point(848, 281)
        Me.cmdOther.Name = "cmdOther"
        Me.cmdOther.Size = New System.Drawing.Size(121, 39)
        Me.cmdOther.TabIndex = 76
        Me.cmdOther.Text = "其它作業"
        Me.cmdOther.UseVisualStyleBackColor = True
        '
        'lblNRTotalAmt
        '
        Me.lblNRTotalAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblNRTotalAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNRTotalAmt.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblNRTotalAmt.ForeColor = System.Drawing.Color.Red
        Me.lblNRTotalAmt.Location = New System.Drawing.Point(640, 20)
        Me.lblNRTotalAmt.Name = "lblNRTotalAmt"
        Me.lblNRTotalAmt.Size = New System.Drawing.Size(153, 27)
        Me.lblNRTotalAmt.TabIndex = 75
        Me.lblNRTotalAmt.Text = "9999"
        Me.lblNRTotalAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label55.Location = New System.Drawing.Point(519, 23)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(115, 21)
        Me.Label55.TabIndex = 74
        Me.Label55.Text = "未收總金額"
        '
        'lblIouTotalAmt
        '
        Me.lblIouTotalAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblIouTotalAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIouTotalAmt.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblIouTotalAmt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblIouTotalAmt.Location = New System.Drawing.Point(184, 20)
        Me.lblIouTotalAmt.Name = "lblIouTotalAmt"
        Me.lblIouTotalAmt.Size = New System.Drawing.Size(153, 27)
        Me.lblIouTotalAmt.TabIndex = 73
        Me.lblIouTotalAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label57.Location = New System.Drawing.Point(63, 23)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(115, 21)
        Me.Label57.TabIndex = 72
        Me.Label57.Text = "應收總金額"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.cmdQueryI)
        Me.GroupBox4.Controls.Add(Me.cmdQueryH)
        Me.GroupBox4.Controls.Add(Me.cmdQueryG)
        Me.GroupBox4.Controls.Add(Me.cmdQueryF)
        Me.GroupBox4.Controls.Add(Me.cmdQueryE)
        Me.GroupBox4.Controls.Add(Me.cmdQueryD)
        Me.GroupBox4.Controls.Add(Me.cmdQueryC)
        Me.GroupBox4.Controls.Add(Me.Label56)
        Me.GroupBox4.Controls.Add(Me.Label60)
        Me.GroupBox4.Controls.Add(Me.txtQueryDateE)
        Me.GroupBox4.Controls.Add(Me.txtQueryDateB)
        Me.GroupBox4.Controls.Add(Me.cmdQueryB)
        Me.GroupBox4.Controls.Add(Me.cmdQueryA)
        Me.GroupBox4.Location = New System.Drawing.Point(38, 425)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(957, 166)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "查詢"
        '
        'cmdQueryI
        '
        Me.cmdQueryI.Location = New System.Drawing.Point(799, 33)
        Me.cmdQueryI.Name = "cmdQueryI"
        Me.cmdQueryI.Size = New System.Drawing.Size(126, 39)
        Me.cmdQueryI.TabIndex = 28
        Me.cmdQueryI.Text = "收款表(王五)"
        Me.cmdQueryI.UseVisualStyleBackColor = True
        '
        'cmdQueryH
        '
        Me.cmdQueryH.Location = New System.Drawing.Point(522, 32)
        Me.cmdQueryH.Name = "cmdQueryH"
        Me.cmdQueryH.Size = New System.Drawing.Size(126, 39)
        Me.cmdQueryH.TabIndex = 27
        Me.cmdQueryH.Text = "銷售表"
        Me.cmdQueryH.UseVisualStyleBackColor = True
        '
        'cmdQueryG
        '
        Me.cmdQueryG.Location = New System.Drawing.Point(522, 78)
        Me.cmdQueryG.Name = "cmdQueryG"
        Me.cmdQueryG.Size = New System.Drawing.Size(126, 39)
        Me.cmdQueryG.TabIndex = 26
        Me.cmdQueryG.Text = "業績表"
        Me.cmdQueryG.UseVisualStyleBackColor = True
        '
        'cmdQueryF
        '
        Me.cmdQueryF.Location = New System.Drawing.Point(659, 78)
        Me.cmdQueryF.Name = "cmdQueryF"
        Me.cmdQueryF.Size = New System.Drawing.Size(126, 39)
        Me.cmdQueryF.TabIndex = 25
        Me.cmdQueryF.Text = "叫貨明細表"
        Me.cmdQueryF.UseVisualStyleBackColor = True
        '
        'cmdQueryE
        '
        Me.cmdQueryE.Location = New System.Drawing.Point(390, 78)
        Me.cmdQueryE.Name = "cmdQueryE"
        Me.cmdQueryE.Size = New System.Drawing.Size(126, 39)
        Me.cmdQueryE.TabIndex = 24
        Me.cmdQueryE.Text = "業績明細表"
        Me.cmdQueryE.UseVisualStyleBackColor = True
        '
        'cmdQueryD
        '
        Me.cmdQueryD.Location = New System.Drawing.Point(799, 78)
        Me.cmdQueryD.Name = "cmdQueryD"
        Me.cmdQueryD.Size = New System.Drawing.Size(126, 39)
        Me.cmdQueryD.TabIndex = 23
        Me.cmdQueryD.Text = "收款未結清表"
        Me.cmdQueryD.UseVisualStyleBackColor = True
        '
        'cmdQueryC
        '
        Me.cmdQueryC.Location = New System.Drawing.Point(291, 78)
        Me.cmdQueryC.Name = "cmdQueryC"
        Me.cmdQueryC.Size = New System.Drawing.Size(93, 39)
        Me.cmdQueryC.TabIndex = 22
        Me.cmdQueryC.Text = "收款表"
        Me.cmdQueryC.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(217, 32)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(24, 16)
        Me.Label56.TabIndex = 21
        Me.Label56.Text = "－"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(42, 32)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(72, 16)
        Me.Label60.TabIndex = 20
        Me.Label60.Text = "查詢日期"
        '
        'txtQueryDateE
        '
        Me.txtQueryDateE.Location = New System.Drawing.Point(247, 26)
        Me.txtQueryDateE.Name = "txtQueryDateE"
        Me.txtQueryDateE.Size = New System.Drawing.Size(91, 27)
        Me.txtQueryDateE.TabIndex = 1
        Me.txtQueryDateE.Text = "2000/02/09"
        Me.txtQueryDateE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQueryDateB
        '
        Me.txtQueryDateB.Location = New System.Drawing.Point(120, 26)
        Me.txtQueryDateB.Name = "txtQueryDateB"
        Me.txtQueryDateB.Size = New System.Drawing.Size(91, 27)
        Me.txtQueryDateB.TabIndex = 0
        Me.txtQueryDateB.Text = "2000/02/09"
        Me.txtQueryDateB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdQueryB
        '
        Me.cmdQueryB.Location = New System.Drawing.Point(164, 78)
        Me.cmdQueryB.Name = "cmdQueryB"
        Me.cmdQueryB.Size = New System.Drawing.Size(121, 39)
        Me.cmdQueryB.TabIndex = 8
        Me.cmdQueryB.Text = "應收帳款表"
        Me.cmdQueryB.UseVisualStyleBackColor = True
        '
        'cmdQueryA
        '
        Me.cmdQueryA.Location = New System.Drawing.Point(20, 78)
        Me.cmdQueryA.Name = "cmdQueryA"
        Me.cmdQueryA.Size = New System.Drawing.Size(138, 39)
        Me.cmdQueryA.TabIndex = 7
        Me.cmdQueryA.Text = "應收帳款結清表"
        Me.cmdQueryA.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Label64)
        Me.GroupBox3.Controls.Add(Me.txtFindCust)
        Me.GroupBox3.Controls.Add(Me.cmdQueryCust)
        Me.GroupBox3.Controls.Add(Me.cmdNewCust)
        Me.GroupBox3.Location = New System.Drawing.Point(670, 96)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(299, 169)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "客戶資料"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(29, 40)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(72, 16)
        Me.Label64.TabIndex = 18
        Me.Label64.Text = "客戶名稱"
        '
        'txtFindCust
        '
        Me.txtFindCust.Location = New System.Drawing.Point(112, 37)
        Me.txtFindCust.Name = "txtFindCust"
        Me.txtFindCust.Size = New System.Drawing.Size(160, 27)
        Me.txtFindCust.TabIndex = 17
        Me.txtFindCust.Text = "2000/02/09"
        '
        'cmdQueryCust
        '
        Me.cmdQueryCust.Location = New System.Drawing.Point(159, 81)
        Me.cmdQueryCust.Name = "cmdQueryCust"
        Me.cmdQueryCust.Size = New System.Drawing.Size(121, 39)
        Me.cmdQueryCust.TabIndex = 7
        Me.cmdQueryCust.Text = "查詢客戶"
        Me.cmdQueryCust.UseVisualStyleBackColor = True
        '
        'cmdNewCust
        '
        Me.cmdNewCust.Location = New System.Drawing.Point(32, 81)
        Me.cmdNewCust.Name = "cmdNewCust"
        Me.cmdNewCust.Size = New System.Drawing.Size(121, 39)
        Me.cmdNewCust.TabIndex = 6
        Me.cmdNewCust.Text = "新增客戶"
        Me.cmdNewCust.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.cmdQueryRecv)
        Me.GroupBox2.Controls.Add(Me.chkDispPaidSale)
        Me.GroupBox2.Controls.Add(Me.cmdQuerySale)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txtSinDateE)
        Me.GroupBox2.Controls.Add(Me.txtSinDateB)
        Me.GroupBox2.Controls.Add(Me.cmdAddSale)
        Me.GroupBox2.Controls.Add(Me.txtSelectedCust)
        Me.GroupBox2.Controls.Add(Me.cmdSelectCust)
        Me.GroupBox2.Location = New System.Drawing.Point(38, 203)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(530, 191)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "銷貨 / 應收帳款作業"
        '
        'cmdQueryRecv
        '
        Me.cmdQueryRecv.Location = New System.Drawing.Point(86, 136)
        Me.cmdQueryRecv.Name = "cmdQueryRecv"
        Me.cmdQueryRecv.Size = New System.Drawing.Size(121, 39)
        Me.cmdQueryRecv.TabIndex = 3
        Me.cmdQueryRecv.Text = "查詢應收帳款"
        Me.cmdQueryRecv.UseVisualStyleBackColor = True
        '
        'chkDispPaidSale
        '
        Me.chkDispPaidSale.AutoSize = True
        Me.chkDispPaidSale.Location = New System.Drawing.Point(120, 68)
        Me.chkDispPaidSale.Name = "chkDispPaidSale"
        Me.chkDispPaidSale.Size = New System.Drawing.Size(189, 16)
        Me.chkDispPaidSale.TabIndex = 19
        Me.chkDispPaidSale.Text = "顯示未結清的銷貨單 / 應收帳款"
        Me.chkDispPaidSale.UseVisualStyleBackColor = True
        '
        'cmdQuerySale
        '
        Me.cmdQuerySale.Location = New System.Drawing.Point(212, 136)
        Me.cmdQuerySale.Name = "cmdQuerySale"
        Me.cmdQuerySale.Size = New System.Drawing.Size(121, 39)
        Me.cmdQuerySale.TabIndex = 4
        Me.cmdQuerySale.Text = "查詢銷貨單"
        Me.cmdQuerySale.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(217, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "－"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(42, 41)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 16)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "銷貨日期"
        '
        'txtSinDateE
        '
        Me.txtSinDateE.Location = New System.Drawing.Point(247, 35)
        Me.txtSinDateE.Name = "txtSinDateE"
        Me.txtSinDateE.Size = New System.Drawing.Size(91, 27)
        Me.txtSinDateE.TabIndex = 1
        Me.txtSinDateE.Text = "2000/02/09"
        Me.txtSinDateE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSinDateB
        '
        Me.txtSinDateB.Location = New System.Drawing.Point(120, 35)
        Me.txtSinDateB.Name = "txtSinDateB"
        Me.txtSinDateB.Size = New System.Drawing.Size(91, 27)
        Me.txtSinDateB.TabIndex = 0
        Me.txtSinDateB.Text = "2000/02/09"
        Me.txtSinDateB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdAddSale
        '
        Me.cmdAddSale.Location = New System.Drawing.Point(345, 136)
        Me.cmdAddSale.Name = "cmdAddSale"
        Me.cmdAddSale.Size = New System.Drawing.Size(121, 39)
        Me.cmdAddSale.TabIndex = 5
        Me.cmdAddSale.Text = "新增銷貨單"
        Me.cmdAddSale.UseVisualStyleBackColor = True
        '
        'txtSelectedCust
        '
        Me.txtSelectedCust.Location = New System.Drawing.Point(120, 101)
        Me.txtSelectedCust.Name = "txtSelectedCust"
        Me.txtSelectedCust.Size = New System.Drawing.Size(209, 27)
        Me.txtSelectedCust.TabIndex = 2
        '
        'cmdSelectCust
        '
        Me.cmdSelectCust.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSelectCust.Location = New System.Drawing.Point(24, 101)
        Me.cmdSelectCust.Name = "cmdSelectCust"
        Me.cmdSelectCust.Size = New System.Drawing.Size(90, 29)
        Me.cmdSelectCust.TabIndex = 3
        Me.cmdSelectCust.Text = "客戶"
        Me.cmdSelectCust.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.cmdExportSIN)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtSPODateE)
        Me.GroupBox1.Controls.Add(Me.txtSPODateB)
        Me.GroupBox1.Controls.Add(Me.cmdQuerySPO)
        Me.GroupBox1.Controls.Add(Me.cmdAddSPO)
        Me.GroupBox1.Location = New System.Drawing.Point(38, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(596, 126)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "叫貨作業"
        '
        'cmdExportSIN
        '
        Me.cmdExportSIN.Location = New System.Drawing.Point(440, 81)
        Me.cmdExportSIN.Name = "cmdExportSIN"
        Me.cmdExportSIN.Size = New System.Drawing.Size(121, 39)
        Me.cmdExportSIN.TabIndex = 18
        Me.cmdExportSIN.Text = "轉進貨單"
        Me.cmdExportSIN.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(183, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 16)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "－"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "叫貨日期"
        '
        'txtSPODateE
        '
        Me.txtSPODateE.Location = New System.Drawing.Point(208, 34)
        Me.txtSPODateE.Name = "txtSPODateE"
        Me.txtSPODateE.Size = New System.Drawing.Size(91, 27)
        Me.txtSPODateE.TabIndex = 1
        Me.txtSPODateE.Text = "2000/02/09"
        '
        'txtSPODateB
        '
        Me.txtSPODateB.Location = New System.Drawing.Point(91, 34)
        Me.txtSPODateB.Name = "txtSPODateB"
        Me.txtSPODateB.Size = New System.Drawing.Size(91, 27)
        Me.txtSPODateB.TabIndex = 0
        Me.txtSPODateB.Text = "2000/02/09"
        '
        'cmdQuerySPO
        '
        Me.cmdQuerySPO.Location = New System.Drawing.Point(313, 26)
        Me.cmdQuerySPO.Name = "cmdQuerySPO"
        Me.cmdQuerySPO.Size = New System.Drawing.Size(121, 39)
        Me.cmdQuerySPO.TabIndex = 2
        Me.cmdQuerySPO.Text = "查詢叫貨單"
        Me.cmdQuerySPO.UseVisualStyleBackColor = True
        '
        'cmdAddSPO
        '
        Me.cmdAddSPO.Location = New System.Drawing.Point(440, 26)
        Me.cmdAddSPO.Name = "cmdAddSPO"
        Me.cmdAddSPO.Size = New System.Drawing.Size(121, 39)
        Me.cmdAddSPO.TabIndex = 2
        Me.cmdAddSPO.Text = "新增叫貨單"
        Me.cmdAddSPO.UseVisualStyleBackColor = True
        '
        'tabOrderSPO
        '
        Me.tabOrderSPO.Controls.Add(Me.lblSPONoTitle)
        Me.tabOrderSPO.Controls.Add(Me.lblSPONo)
        Me.tabOrderSPO.Controls.Add(Me.chkHideQtyIsZero)
        Me.tabOrderSPO.Controls.Add(Me.lblSPO_TotalAmt)
        Me.tabOrderSPO.Controls.Add(Me.Label8)
        Me.tabOrderSPO.Controls.Add(Me.txtSPODate)
        Me.tabOrderSPO.Controls.Add(Me.cmdSPODate)
        Me.tabOrderSPO.Controls.Add(Me.cmdSaveSPO)
        Me.tabOrderSPO.Controls.Add(Me.optCustOrder)
        Me.tabOrderSPO.Controls.Add(Me.optDeptStock)
        Me.tabOrderSPO.Controls.Add(Me.Label5)
        Me.tabOrderSPO.Controls.Add(Me.txtSPORemark)
        Me.tabOrderSPO.Controls.Add(Me.fgSPO)
        Me.tabOrderSPO.Location = New System.Drawing.Point(1, 31)
        Me.tabOrderSPO.Name = "tabOrderSPO"
        Me.tabOrderSPO.Size = New System.Drawing.Size(1006, 617)
        Me.tabOrderSPO.TabIndex = 1
        Me.tabOrderSPO.Text = "叫貨作業"
        '
        'lblSPONoTitle
        '
        Me.lblSPONoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblSPONoTitle.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblSPONoTitle.ForeColor = System.Drawing.Color.Red
        Me.lblSPONoTitle.Location = New System.Drawing.Point(121, 68)
        Me.lblSPONoTitle.Name = "lblSPONoTitle"
        Me.lblSPONoTitle.Size = New System.Drawing.Size(107, 22)
        Me.lblSPONoTitle.TabIndex = 23
        Me.lblSPONoTitle.Text = "叫貨單號："
        '
        'lblSPONo
        '
        Me.lblSPONo.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblSPONo.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblSPONo.ForeColor = System.Drawing.Color.Red
        Me.lblSPONo.Location = New System.Drawing.Point(224, 68)
        Me.lblSPONo.Name = "lblSPONo"
        Me.lblSPONo.Size = New System.Drawing.Size(252, 22)
        Me.lblSPONo.TabIndex = 22
        '
        'chkHideQtyIsZero
        '
        Me.chkHideQtyIsZero.AutoSize = True
        Me.chkHideQtyIsZero.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.chkHideQtyIsZero.Location = New System.Drawing.Point(682, 584)
        Me.chkHideQtyIsZero.Name = "chkHideQtyIsZero"
        Me.chkHideQtyIsZero.Size = New System.Drawing.Size(132, 16)
        Me.chkHideQtyIsZero.TabIndex = 21
        Me.chkHideQtyIsZero.Text = "隱藏數量為零的項目"
        Me.chkHideQtyIsZero.UseVisualStyleBackColor = False
        '
        'lblSPO_TotalAmt
        '
        Me.lblSPO_TotalAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblSPO_TotalAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSPO_TotalAmt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSPO_TotalAmt.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblSPO_TotalAmt.ForeColor = System.Drawing.Color.Red
        Me.lblSPO_TotalAmt.Location = New System.Drawing.Point(263, 581)
        Me.lblSPO_TotalAmt.Name = "lblSPO_TotalAmt"
        Me.lblSPO_TotalAmt.Size = New System.Drawing.Size(108, 24)
        Me.lblSPO_TotalAmt.TabIndex = 20
        Me.lblSPO_TotalAmt.Text = "999,999"
        Me.lblSPO_TotalAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.Location = New System.Drawing.Point(174, 581)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 22)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "總金額"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSPODate
        '
        Me.txtSPODate.Location = New System.Drawing.Point(266, 20)
        Me.txtSPODate.Name = "txtSPODate"
        Me.txtSPODate.Size = New System.Drawing.Size(164, 27)
        Me.txtSPODate.TabIndex = 18
        '
        'cmdSPODate
        '
        Me.cmdSPODate.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdSPODate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSPODate.Location = New System.Drawing.Point(125, 19)
        Me.cmdSPODate.Name = "cmdSPODate"
        Me.cmdSPODate.Size = New System.Drawing.Size(129, 29)
        Me.cmdSPODate.TabIndex = 17
        Me.cmdSPODate.Text = "訂貨日期"
        Me.cmdSPODate.UseVisualStyleBackColor = False
        '
        'cmdSaveSPO
        '
        Me.cmdSaveSPO.Location = New System.Drawing.Point(874, 309)
        Me.cmdSaveSPO.Name = "cmdSaveSPO"
        Me.cmdSaveSPO.Size = New System.Drawing.Size(121, 39)
        Me.cmdSaveSPO.TabIndex = 16
        Me.cmdSaveSPO.Text = "訂貨單確認"
        Me.cmdSaveSPO.UseVisualStyleBackColor = True
        '
        'optCustOrder
        '
        Me.optCustOrder.AutoSize = True
        Me.optCustOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optCustOrder.Location = New System.Drawing.Point(601, 66)
        Me.optCustOrder.Name = "optCustOrder"
        Me.optCustOrder.Size = New System.Drawing.Size(71, 16)
        Me.optCustOrder.TabIndex = 15
        Me.optCustOrder.TabStop = True
        Me.optCustOrder.Text = "客戶叫貨"
        Me.optCustOrder.UseVisualStyleBackColor = False
        '
        'optDeptStock
        '
        Me.optDeptStock.AutoSize = True
        Me.optDeptStock.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optDeptStock.Location = New System.Drawing.Point(484, 66)
        Me.optDeptStock.Name = "optDeptStock"
        Me.optDeptStock.Size = New System.Drawing.Size(71, 16)
        Me.optDeptStock.TabIndex = 14
        Me.optDeptStock.TabStop = True
        Me.optDeptStock.Text = "各區庫存"
        Me.optDeptStock.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(436, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "備註"
        '
        'txtSPORemark
        '
        Me.txtSPORemark.Location = New System.Drawing.Point(482, 20)
        Me.txtSPORemark.Name = "txtSPORemark"
        Me.txtSPORemark.Size = New System.Drawing.Size(443, 27)
        Me.txtSPORemark.TabIndex = 12
        '
        'fgSPO
        '
        Me.fgSPO.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSPO.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.fgSPO.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSPO.Location = New System.Drawing.Point(27, 123)
        Me.fgSPO.Name = "fgSPO"
        Me.fgSPO.NodeClosedPicture = Nothing
        Me.fgSPO.NodeOpenPicture = Nothing
        Me.fgSPO.OutlineCol = -1
        Me.fgSPO.Size = New System.Drawing.Size(826, 455)
        Me.fgSPO.StyleInfo = resources.GetString("fgSPO.StyleInfo")
        Me.fgSPO.TabIndex = 0
        Me.fgSPO.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabQuerySPO
        '
        Me.tabQuerySPO.Controls.Add(Me.cmdExportSale)
        Me.tabQuerySPO.Controls.Add(Me.cmdQuerySIN)
        Me.tabQuerySPO.Controls.Add(Me.cmdDeleteSPO)
        Me.tabQuerySPO.Controls.Add(Me.cmdUpdSPO)
        Me.tabQuerySPO.Controls.Add(Me.cmdCopySPO)
        Me.tabQuerySPO.Controls.Add(Me.fgSPOItem)
        Me.tabQuerySPO.Controls.Add(Me.fgSPOList)
        Me.tabQuerySPO.Location = New System.Drawing.Point(1, 31)
        Me.tabQuerySPO.Name = "tabQuerySPO"
        Me.tabQuerySPO.Size = New System.Drawing.Size(1006, 617)
        Me.tabQuerySPO.TabIndex = 2
        Me.tabQuerySPO.Text = "叫貨單瀏覽"
        '
        'cmdExportSale
        '
        Me.cmdExportSale.Location = New System.Drawing.Point(767, 469)
        Me.cmdExportSale.Name = "cmdExportSale"
        Me.cmdExportSale.Size = New System.Drawing.Size(160, 39)
        Me.cmdExportSale.TabIndex = 8
        Me.cmdExportSale.Text = "轉成銷貨單"
        Me.cmdExportSale.UseVisualStyleBackColor = True
        '
        'cmdQuerySIN
        '
        Me.cmdQuerySIN.Location = New System.Drawing.Point(553, 469)
        Me.cmdQuerySIN.Name = "cmdQuerySIN"
        Me.cmdQuerySIN.Size = New System.Drawing.Size(160, 39)
        Me.cmdQuerySIN.TabIndex = 7
        Me.cmdQuerySIN.Text = "查詢對應的進貨單"
        Me.cmdQuerySIN.UseVisualStyleBackColor = True
        Me.cmdQuerySIN.Visible = False
        '
        'cmdDeleteSPO
        '
        Me.cmdDeleteSPO.Location = New System.Drawing.Point(806, 394)
        Me.cmdDeleteSPO.Name = "cmdDeleteSPO"
        Me.cmdDeleteSPO.Size = New System.Drawing.Size(121, 39)
        Me.cmdDeleteSPO.TabIndex = 6
        Me.cmdDeleteSPO.Text = "刪除叫貨單"
        Me.cmdDeleteSPO.UseVisualStyleBackColor = True
        '
        'cmdUpdSPO
        '
        Me.cmdUpdSPO.Location = New System.Drawing.Point(680, 394)
        Me.cmdUpdSPO.Name = "cmdUpdSPO"
        Me.cmdUpdSPO.Size = New System.Drawing.Size(121, 39)
        Me.cmdUpdSPO.TabIndex = 5
        Me.cmdUpdSPO.Text = "修改叫貨單"
        Me.cmdUpdSPO.UseVisualStyleBackColor = True
        '
        'cmdCopySPO
        '
        Me.cmdCopySPO.Location = New System.Drawing.Point(553, 394)
        Me.cmdCopySPO.Name = "cmdCopySPO"
        Me.cmdCopySPO.Size = New System.Drawing.Size(121, 39)
        Me.cmdCopySPO.TabIndex = 4
        Me.cmdCopySPO.Text = "複製叫貨單"
        Me.cmdCopySPO.UseVisualStyleBackColor = True
        '
        'fgSPOItem
        '
        Me.fgSPOItem.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSPOItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSPOItem.Location = New System.Drawing.Point(441, 7)
        Me.fgSPOItem.Name = "fgSPOItem"
        Me.fgSPOItem.NodeClosedPicture = Nothing
        Me.fgSPOItem.NodeOpenPicture = Nothing
        Me.fgSPOItem.OutlineCol = -1
        Me.fgSPOItem.Size = New System.Drawing.Size(554, 336)
        Me.fgSPOItem.StyleInfo = resources.GetString("fgSPOItem.StyleInfo")
        Me.fgSPOItem.TabIndex = 1
        Me.fgSPOItem.TreeColor = System.Drawing.Color.DarkGray
        '
        'fgSPOList
        '
        Me.fgSPOList.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSPOList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSPOList.Location = New System.Drawing.Point(9, 7)
        Me.fgSPOList.Name = "fgSPOList"
        Me.fgSPOList.NodeClosedPicture = Nothing
        Me.fgSPOList.NodeOpenPicture = Nothing
        Me.fgSPOList.OutlineCol = -1
        Me.fgSPOList.Size = New System.Drawing.Size(426, 604)
        Me.fgSPOList.StyleInfo = resources.GetString("fgSPOList.StyleInfo")
        Me.fgSPOList.TabIndex = 0
        Me.fgSPOList.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabSale
        '
        Me.tabSale.Controls.Add(Me.cmdAddBySale_S)
        Me.tabSale.Controls.Add(Me.Label62)
        Me.tabSale.Controls.Add(Me.cmdAddTax)
        Me.tabSale.Controls.Add(Me.cmdDeleteSTK)
        Me.tabSale.Controls.Add(Me.cmdAddSTK)
        Me.tabSale.Controls.Add(Me.cmdSaveSale)
        Me.tabSale.Controls.Add(Me.fgSale)
        Me.tabSale.Controls.Add(Me.plSale)
        Me.tabSale.Location = New System.Drawing.Point(1, 31)
        Me.tabSale.Name = "tabSale"
        Me.tabSale.Size = New System.Drawing.Size(1006, 617)
        Me.tabSale.TabIndex = 3
        Me.tabSale.Text = "銷貨作業"
        '
        'cmdAddBySale_S
        '
        Me.cmdAddBySale_S.Location = New System.Drawing.Point(123, 560)
        Me.cmdAddBySale_S.Name = "cmdAddBySale_S"
        Me.cmdAddBySale_S.Size = New System.Drawing.Size(208, 35)
        Me.cmdAddBySale_S.TabIndex = 20
        Me.cmdAddBySale_S.Text = "從客戶銷貨記錄中加入明細"
        Me.cmdAddBySale_S.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.ForeColor = System.Drawing.Color.Red
        Me.Label62.Location = New System.Drawing.Point(11, 507)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(464, 16)
        Me.Label62.TabIndex = 19
        Me.Label62.Text = "在客戶別上按下[F3]叫出常用客戶選單,按下[F5]叫出歷史客戶選單" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdAddTax
        '
        Me.cmdAddTax.Location = New System.Drawing.Point(375, 560)
        Me.cmdAddTax.Name = "cmdAddTax"
        Me.cmdAddTax.Size = New System.Drawing.Size(108, 35)
        Me.cmdAddTax.TabIndex = 18
        Me.cmdAddTax.Text = "5%稅新增"
        Me.cmdAddTax.UseVisualStyleBackColor = True
        '
        'cmdDeleteSTK
        '
        Me.cmdDeleteSTK.Location = New System.Drawing.Point(497, 560)
        Me.cmdDeleteSTK.Name = "cmdDeleteSTK"
        Me.cmdDeleteSTK.Size = New System.Drawing.Size(108, 35)
        Me.cmdDeleteSTK.TabIndex = 17
        Me.cmdDeleteSTK.Text = "刪除明細"
        Me.cmdDeleteSTK.UseVisualStyleBackColor = True
        '
        'cmdAddSTK
        '
        Me.cmdAddSTK.Location = New System.Drawing.Point(12, 560)
        Me.cmdAddSTK.Name = "cmdAddSTK"
        Me.cmdAddSTK.Size = New System.Drawing.Size(108, 35)
        Me.cmdAddSTK.TabIndex = 16
        Me.cmdAddSTK.Text = "加入明細"
        Me.cmdAddSTK.UseVisualStyleBackColor = True
        '
        'cmdSaveSale
        '
        Me.cmdSaveSale.Location = New System.Drawing.Point(895, 560)
        Me.cmdSaveSale.Name = "cmdSaveSale"
        Me.cmdSaveSale.Size = New System.Drawing.Size(108, 35)
        Me.cmdSaveSale.TabIndex = 14
        Me.cmdSaveSale.Text = "確認"
        Me.cmdSaveSale.UseVisualStyleBackColor = True
        '
        'fgSale
        '
        Me.fgSale.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSale.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSale.Location = New System.Drawing.Point(11, 175)
        Me.fgSale.Name = "fgSale"
        Me.fgSale.NodeClosedPicture = Nothing
        Me.fgSale.NodeOpenPicture = Nothing
        Me.fgSale.OutlineCol = -1
        Me.fgSale.Size = New System.Drawing.Size(984, 329)
        Me.fgSale.StyleInfo = resources.GetString("fgSale.StyleInfo")
        Me.fgSale.TabIndex = 1
        Me.fgSale.TreeColor = System.Drawing.Color.DarkGray
        '
        'plSale
        '
        Me.plSale.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.plSale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.plSale.Controls.Add(Me.chkNoCost)
        Me.plSale.Controls.Add(Me.lblDueDate)
        Me.plSale.Controls.Add(Me.Label27)
        Me.plSale.Controls.Add(Me.lblNoteNo)
        Me.plSale.Controls.Add(Me.Label33)
        Me.plSale.Controls.Add(Me.Label34)
        Me.plSale.Controls.Add(Me.lblTotalAmt)
        Me.plSale.Controls.Add(Me.Label32)
        Me.plSale.Controls.Add(Me.txtSlipTypeDscp)
        Me.plSale.Controls.Add(Me.cmdSlipType)
        Me.plSale.Controls.Add(Me.txtPayType)
        Me.plSale.Controls.Add(Me.cmdPayType)
        Me.plSale.Controls.Add(Me.Label30)
        Me.plSale.Controls.Add(Me.txtRemark)
        Me.plSale.Controls.Add(Me.Label29)
        Me.plSale.Controls.Add(Me.txtInvNo)
        Me.plSale.Controls.Add(Me.lblSInNo)
        Me.plSale.Controls.Add(Me.Label28)
        Me.plSale.Controls.Add(Me.txtSuppName)
        Me.plSale.Controls.Add(Me.cmdCust)
        Me.plSale.Controls.Add(Me.label999)
        Me.plSale.Controls.Add(Me.txtSINDate)
        Me.plSale.Controls.Add(Me.cmdSaleDate)
        Me.plSale.Location = New System.Drawing.Point(12, 10)
        Me.plSale.Name = "plSale"
        Me.plSale.Size = New System.Drawing.Size(983, 159)
        Me.plSale.TabIndex = 0
        '
        'chkNoCost
        '
        Me.chkNoCost.AutoSize = True
        Me.chkNoCost.Location = New System.Drawing.Point(846, 87)
        Me.chkNoCost.Name = "chkNoCost"
        Me.chkNoCost.Size = New System.Drawing.Size(107, 20)
        Me.chkNoCost.TabIndex = 72
        Me.chkNoCost.Text = "不計算成本"
        Me.chkNoCost.UseVisualStyleBackColor = True
        '
        'lblDueDate
        '
        Me.lblDueDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDueDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDueDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDueDate.Location = New System.Drawing.Point(386, 83)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(108, 27)
        Me.lblDueDate.TabIndex = 67
        Me.lblDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(292, 88)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 16)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "支票到期日"
        '
        'lblNoteNo
        '
        Me.lblNoteNo.BackColor = System.Drawing.Color.Transparent
        Me.lblNoteNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNoteNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNoteNo.Location = New System.Drawing.Point(598, 85)
        Me.lblNoteNo.Name = "lblNoteNo"
        Me.lblNoteNo.Size = New System.Drawing.Size(209, 27)
        Me.lblNoteNo.TabIndex = 65
        Me.lblNoteNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(733, 122)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(222, 27)
        Me.Label33.TabIndex = 62
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(655, 127)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 16)
        Me.Label34.TabIndex = 61
        Me.Label34.Text = "傳票號碼"
        '
        'lblTotalAmt
        '
        Me.lblTotalAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalAmt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTotalAmt.Location = New System.Drawing.Point(699, 48)
        Me.lblTotalAmt.Name = "lblTotalAmt"
        Me.lblTotalAmt.Size = New System.Drawing.Size(108, 27)
        Me.lblTotalAmt.TabIndex = 60
        Me.lblTotalAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(605, 53)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(88, 16)
        Me.Label32.TabIndex = 59
        Me.Label32.Text = "含稅總金額"
        '
        'txtSlipTypeDscp
        '
        Me.txtSlipTypeDscp.Enabled = False
        Me.txtSlipTypeDscp.Location = New System.Drawing.Point(105, 48)
        Me.txtSlipTypeDscp.Name = "txtSlipTypeDscp"
        Me.txtSlipTypeDscp.Size = New System.Drawing.Size(164, 27)
        Me.txtSlipTypeDscp.TabIndex = 2
        '
        'cmdSlipType
        '
        Me.cmdSlipType.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdSlipType.Enabled = False
        Me.cmdSlipType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSlipType.Location = New System.Drawing.Point(6, 47)
        Me.cmdSlipType.Name = "cmdSlipType"
        Me.cmdSlipType.Size = New System.Drawing.Size(93, 29)
        Me.cmdSlipType.TabIndex = 57
        Me.cmdSlipType.Text = "單據類別"
        Me.cmdSlipType.UseVisualStyleBackColor = False
        '
        'txtPayType
        '
        Me.txtPayType.Location = New System.Drawing.Point(105, 85)
        Me.txtPayType.Name = "txtPayType"
        Me.txtPayType.Size = New System.Drawing.Size(164, 27)
        Me.txtPayType.TabIndex = 4
        '
        'cmdPayType
        '
        Me.cmdPayType.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdPayType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPayType.Location = New System.Drawing.Point(6, 84)
        Me.cmdPayType.Name = "cmdPayType"
        Me.cmdPayType.Size = New System.Drawing.Size(93, 29)
        Me.cmdPayType.TabIndex = 55
        Me.cmdPayType.Text = "付款別"
        Me.cmdPayType.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(59, 127)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(40, 16)
        Me.Label30.TabIndex = 54
        Me.Label30.Text = "備註"
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(105, 122)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(534, 27)
        Me.txtRemark.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(279, 53)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(72, 16)
        Me.Label29.TabIndex = 52
        Me.Label29.Text = "發票號碼"
        '
        'txtInvNo
        '
        Me.txtInvNo.Location = New System.Drawing.Point(362, 48)
        Me.txtInvNo.Name = "txtInvNo"
        Me.txtInvNo.Size = New System.Drawing.Size(203, 27)
        Me.txtInvNo.TabIndex = 3
        Me.txtInvNo.Text = "2000/02/09"
        '
        'lblSInNo
        '
        Me.lblSInNo.BackColor = System.Drawing.Color.Transparent
        Me.lblSInNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSInNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSInNo.Location = New System.Drawing.Point(699, 11)
        Me.lblSInNo.Name = "lblSInNo"
        Me.lblSInNo.Size = New System.Drawing.Size(222, 27)
        Me.lblSInNo.TabIndex = 2
        Me.lblSInNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(621, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(72, 16)
        Me.Label28.TabIndex = 49
        Me.Label28.Text = "銷貨單號"
        '
        'txtSuppName
        '
        Me.txtSuppName.Location = New System.Drawing.Point(346, 11)
        Me.txtSuppName.Name = "txtSuppName"
        Me.txtSuppName.Size = New System.Drawing.Size(246, 27)
        Me.txtSuppName.TabIndex = 1
        '
        'cmdCust
        '
        Me.cmdCust.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdCust.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCust.Location = New System.Drawing.Point(247, 10)
        Me.cmdCust.Name = "cmdCust"
        Me.cmdCust.Size = New System.Drawing.Size(93, 29)
        Me.cmdCust.TabIndex = 23
        Me.cmdCust.Text = "客戶別"
        Me.cmdCust.UseVisualStyleBackColor = False
        '
        'label999
        '
        Me.label999.AutoSize = True
        Me.label999.Location = New System.Drawing.Point(520, 90)
        Me.label999.Name = "label999"
        Me.label999.Size = New System.Drawing.Size(72, 16)
        Me.label999.TabIndex = 22
        Me.label999.Text = "支票號碼"
        '
        'txtSINDate
        '
        Me.txtSINDate.Location = New System.Drawing.Point(105, 11)
        Me.txtSINDate.Name = "txtSINDate"
        Me.txtSINDate.Size = New System.Drawing.Size(113, 27)
        Me.txtSINDate.TabIndex = 0
        Me.txtSINDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdSaleDate
        '
        Me.cmdSaleDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdSaleDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSaleDate.Location = New System.Drawing.Point(6, 10)
        Me.cmdSaleDate.Name = "cmdSaleDate"
        Me.cmdSaleDate.Size = New System.Drawing.Size(93, 29)
        Me.cmdSaleDate.TabIndex = 19
        Me.cmdSaleDate.Text = "銷貨日期"
        Me.cmdSaleDate.UseVisualStyleBackColor = False
        '
        'tabQuerySale
        '
        Me.tabQuerySale.Controls.Add(Me.cmdPrintInv)
        Me.tabQuerySale.Controls.Add(Me.cmdUpdateInvNo)
        Me.tabQuerySale.Controls.Add(Me.cmdReceipt)
        Me.tabQuerySale.Controls.Add(Me.plSaleQuery)
        Me.tabQuerySale.Controls.Add(Me.cmdCopySale)
        Me.tabQuerySale.Controls.Add(Me.cmdDeleteSale)
        Me.tabQuerySale.Controls.Add(Me.cmdUpdateSale)
        Me.tabQuerySale.Controls.Add(Me.fgSaleItem)
        Me.tabQuerySale.Controls.Add(Me.fgSaleList)
        Me.tabQuerySale.Location = New System.Drawing.Point(1, 31)
        Me.tabQuerySale.Name = "tabQuerySale"
        Me.tabQuerySale.Size = New System.Drawing.Size(1006, 617)
        Me.tabQuerySale.TabIndex = 4
        Me.tabQuerySale.Text = "銷貨單瀏覽"
        '
        'cmdPrintInv
        '
        Me.cmdPrintInv.Location = New System.Drawing.Point(641, 576)
        Me.cmdPrintInv.Name = "cmdPrintInv"
        Me.cmdPrintInv.Size = New System.Drawing.Size(90, 35)
        Me.cmdPrintInv.TabIndex = 17
        Me.cmdPrintInv.Text = "開發票"
        Me.cmdPrintInv.UseVisualStyleBackColor = True
        '
        'cmdUpdateInvNo
        '
        Me.cmdUpdateInvNo.Location = New System.Drawing.Point(400, 576)
        Me.cmdUpdateInvNo.Name = "cmdUpdateInvNo"
        Me.cmdUpdateInvNo.Size = New System.Drawing.Size(121, 35)
        Me.cmdUpdateInvNo.TabIndex = 16
        Me.cmdUpdateInvNo.Text = "修改發票號碼"
        Me.cmdUpdateInvNo.UseVisualStyleBackColor = True
        '
        'cmdReceipt
        '
        Me.cmdReceipt.Location = New System.Drawing.Point(527, 576)
        Me.cmdReceipt.Name = "cmdReceipt"
        Me.cmdReceipt.Size = New System.Drawing.Size(108, 35)
        Me.cmdReceipt.TabIndex = 15
        Me.cmdReceipt.Text = "收款"
        Me.cmdReceipt.UseVisualStyleBackColor = True
        '
        'plSaleQuery
        '
        Me.plSaleQuery.BackColor = System.Drawing.Color.Transparent
        Me.plSaleQuery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.plSaleQuery.Controls.Add(Me.chkNoCostQ)
        Me.plSaleQuery.Controls.Add(Me.chkPaid)
        Me.plSaleQuery.Controls.Add(Me.lblRemarkQ)
        Me.plSaleQuery.Controls.Add(Me.Label52)
        Me.plSaleQuery.Controls.Add(Me.lblDueDateQ)
        Me.plSaleQuery.Controls.Add(Me.Label50)
        Me.plSaleQuery.Controls.Add(Me.lblNoteNoQ)
        Me.plSaleQuery.Controls.Add(Me.Label48)
        Me.plSaleQuery.Controls.Add(Me.lblTotalAmtQ)
        Me.plSaleQuery.Controls.Add(Me.Label46)
        Me.plSaleQuery.Controls.Add(Me.lblInvNoQ)
        Me.plSaleQuery.Controls.Add(Me.Label44)
        Me.plSaleQuery.Controls.Add(Me.lblPayTypeQ)
        Me.plSaleQuery.Controls.Add(Me.Label42)
        Me.plSaleQuery.Controls.Add(Me.lblSlipTypeDscpQ)
        Me.plSaleQuery.Controls.Add(Me.Label40)
        Me.plSaleQuery.Controls.Add(Me.lblSinDateQ)
        Me.plSaleQuery.Controls.Add(Me.Label38)
        Me.plSaleQuery.Controls.Add(Me.lblSuppNameQ)
        Me.plSaleQuery.Controls.Add(Me.Label36)
        Me.plSaleQuery.Controls.Add(Me.lblSinNoQ)
        Me.plSaleQuery.Controls.Add(Me.Label31)
        Me.plSaleQuery.Location = New System.Drawing.Point(393, 5)
        Me.plSaleQuery.Name = "plSaleQuery"
        Me.plSaleQuery.Size = New System.Drawing.Size(602, 192)
        Me.plSaleQuery.TabIndex = 14
        '
        'chkNoCostQ
        '
        Me.chkNoCostQ.AutoSize = True
        Me.chkNoCostQ.Enabled = False
        Me.chkNoCostQ.Location = New System.Drawing.Point(75, 166)
        Me.chkNoCostQ.Name = "chkNoCostQ"
        Me.chkNoCostQ.Size = New System.Drawing.Size(107, 20)
        Me.chkNoCostQ.TabIndex = 72
        Me.chkNoCostQ.Text = "不計算成本"
        Me.chkNoCostQ.UseVisualStyleBackColor = True
        '
        'chkPaid
        '
        Me.chkPaid.AutoSize = True
        Me.chkPaid.Enabled = False
        Me.chkPaid.Location = New System.Drawing.Point(505, 139)
        Me.chkPaid.Name = "chkPaid"
        Me.chkPaid.Size = New System.Drawing.Size(75, 20)
        Me.chkPaid.TabIndex = 71
        Me.chkPaid.Text = "已結清"
        Me.chkPaid.UseVisualStyleBackColor = True
        '
        'lblRemarkQ
        '
        Me.lblRemarkQ.BackColor = System.Drawing.Color.Transparent
        Me.lblRemarkQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRemarkQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRemarkQ.Location = New System.Drawing.Point(75, 136)
        Me.lblRemarkQ.Name = "lblRemarkQ"
        Me.lblRemarkQ.Size = New System.Drawing.Size(424, 27)
        Me.lblRemarkQ.TabIndex = 70
        Me.lblRemarkQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(35, 140)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 16)
        Me.Label52.TabIndex = 69
        Me.Label52.Text = "備註"
        '
        'lblDueDateQ
        '
        Me.lblDueDateQ.BackColor = System.Drawing.Color.Transparent
        Me.lblDueDateQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDueDateQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDueDateQ.Location = New System.Drawing.Point(495, 94)
        Me.lblDueDateQ.Name = "lblDueDateQ"
        Me.lblDueDateQ.Size = New System.Drawing.Size(102, 27)
        Me.lblDueDateQ.TabIndex = 68
        Me.lblDueDateQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(396, 99)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(88, 16)
        Me.Label50.TabIndex = 67
        Me.Label50.Text = "支票到期日"
        '
        'lblNoteNoQ
        '
        Me.lblNoteNoQ.BackColor = System.Drawing.Color.Transparent
        Me.lblNoteNoQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNoteNoQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNoteNoQ.Location = New System.Drawing.Point(258, 94)
        Me.lblNoteNoQ.Name = "lblNoteNoQ"
        Me.lblNoteNoQ.Size = New System.Drawing.Size(132, 27)
        Me.lblNoteNoQ.TabIndex = 66
        Me.lblNoteNoQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Location = New System.Drawing.Point(183, 99)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(72, 16)
        Me.Label48.TabIndex = 65
        Me.Label48.Text = "支票號碼"
        '
        'lblTotalAmtQ
        '
        Me.lblTotalAmtQ.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalAmtQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalAmtQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTotalAmtQ.Location = New System.Drawing.Point(75, 94)
        Me.lblTotalAmtQ.Name = "lblTotalAmtQ"
        Me.lblTotalAmtQ.Size = New System.Drawing.Size(102, 27)
        Me.lblTotalAmtQ.TabIndex = 64
        Me.lblTotalAmtQ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Location = New System.Drawing.Point(3, 99)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 16)
        Me.Label46.TabIndex = 63
        Me.Label46.Text = "含稅總額"
        '
        'lblInvNoQ
        '
        Me.lblInvNoQ.BackColor = System.Drawing.Color.Transparent
        Me.lblInvNoQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInvNoQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblInvNoQ.Location = New System.Drawing.Point(288, 52)
        Me.lblInvNoQ.Name = "lblInvNoQ"
        Me.lblInvNoQ.Size = New System.Drawing.Size(114, 27)
        Me.lblInvNoQ.TabIndex = 62
        Me.lblInvNoQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(210, 57)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 16)
        Me.Label44.TabIndex = 61
        Me.Label44.Text = "發票號碼"
        '
        'lblPayTypeQ
        '
        Me.lblPayTypeQ.BackColor = System.Drawing.Color.Transparent
        Me.lblPayTypeQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPayTypeQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPayTypeQ.Location = New System.Drawing.Point(474, 52)
        Me.lblPayTypeQ.Name = "lblPayTypeQ"
        Me.lblPayTypeQ.Size = New System.Drawing.Size(68, 27)
        Me.lblPayTypeQ.TabIndex = 60
        Me.lblPayTypeQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(409, 57)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(56, 16)
        Me.Label42.TabIndex = 59
        Me.Label42.Text = "付款別"
        '
        'lblSlipTypeDscpQ
        '
        Me.lblSlipTypeDscpQ.BackColor = System.Drawing.Color.Transparent
        Me.lblSlipTypeDscpQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSlipTypeDscpQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSlipTypeDscpQ.Location = New System.Drawing.Point(75, 52)
        Me.lblSlipTypeDscpQ.Name = "lblSlipTypeDscpQ"
        Me.lblSlipTypeDscpQ.Size = New System.Drawing.Size(102, 27)
        Me.lblSlipTypeDscpQ.TabIndex = 58
        Me.lblSlipTypeDscpQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(19, 57)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 16)
        Me.Label40.TabIndex = 57
        Me.Label40.Text = "單據別"
        '
        'lblSinDateQ
        '
        Me.lblSinDateQ.BackColor = System.Drawing.Color.Transparent
        Me.lblSinDateQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSinDateQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSinDateQ.Location = New System.Drawing.Point(288, 10)
        Me.lblSinDateQ.Name = "lblSinDateQ"
        Me.lblSinDateQ.Size = New System.Drawing.Size(102, 27)
        Me.lblSinDateQ.TabIndex = 56
        Me.lblSinDateQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(210, 15)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(72, 16)
        Me.Label38.TabIndex = 55
        Me.Label38.Text = "銷貨日期"
        '
        'lblSuppNameQ
        '
        Me.lblSuppNameQ.BackColor = System.Drawing.Color.Transparent
        Me.lblSuppNameQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSuppNameQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSuppNameQ.Location = New System.Drawing.Point(437, 10)
        Me.lblSuppNameQ.Name = "lblSuppNameQ"
        Me.lblSuppNameQ.Size = New System.Drawing.Size(122, 27)
        Me.lblSuppNameQ.TabIndex = 54
        Me.lblSuppNameQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(396, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(40, 16)
        Me.Label36.TabIndex = 53
        Me.Label36.Text = "客戶"
        '
        'lblSinNoQ
        '
        Me.lblSinNoQ.BackColor = System.Drawing.Color.Transparent
        Me.lblSinNoQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSinNoQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSinNoQ.Location = New System.Drawing.Point(75, 10)
        Me.lblSinNoQ.Name = "lblSinNoQ"
        Me.lblSinNoQ.Size = New System.Drawing.Size(129, 27)
        Me.lblSinNoQ.TabIndex = 52
        Me.lblSinNoQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(3, 15)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 16)
        Me.Label31.TabIndex = 51
        Me.Label31.Text = "銷貨單號"
        '
        'cmdCopySale
        '
        Me.cmdCopySale.Location = New System.Drawing.Point(762, 576)
        Me.cmdCopySale.Name = "cmdCopySale"
        Me.cmdCopySale.Size = New System.Drawing.Size(78, 35)
        Me.cmdCopySale.TabIndex = 13
        Me.cmdCopySale.Text = "複製"
        Me.cmdCopySale.UseVisualStyleBackColor = True
        '
        'cmdDeleteSale
        '
        Me.cmdDeleteSale.Location = New System.Drawing.Point(924, 576)
        Me.cmdDeleteSale.Name = "cmdDeleteSale"
        Me.cmdDeleteSale.Size = New System.Drawing.Size(71, 35)
        Me.cmdDeleteSale.TabIndex = 12
        Me.cmdDeleteSale.Text = "刪除"
        Me.cmdDeleteSale.UseVisualStyleBackColor = True
        '
        'cmdUpdateSale
        '
        Me.cmdUpdateSale.Location = New System.Drawing.Point(846, 576)
        Me.cmdUpdateSale.Name = "cmdUpdateSale"
        Me.cmdUpdateSale.Size = New System.Drawing.Size(72, 35)
        Me.cmdUpdateSale.TabIndex = 11
        Me.cmdUpdateSale.Text = "修改"
        Me.cmdUpdateSale.UseVisualStyleBackColor = True
        '
        'fgSaleItem
        '
        Me.fgSaleItem.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSaleItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSaleItem.Location = New System.Drawing.Point(393, 203)
        Me.fgSaleItem.Name = "fgSaleItem"
        Me.fgSaleItem.NodeClosedPicture = Nothing
        Me.fgSaleItem.NodeOpenPicture = Nothing
        Me.fgSaleItem.OutlineCol = -1
        Me.fgSaleItem.Size = New System.Drawing.Size(602, 358)
        Me.fgSaleItem.StyleInfo = resources.GetString("fgSaleItem.StyleInfo")
        Me.fgSaleItem.TabIndex = 1
        Me.fgSaleItem.TreeColor = System.Drawing.Color.DarkGray
        '
        'fgSaleList
        '
        Me.fgSaleList.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSaleList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSaleList.Location = New System.Drawing.Point(10, 5)
        Me.fgSaleList.Name = "fgSaleList"
        Me.fgSaleList.NodeClosedPicture = Nothing
        Me.fgSaleList.NodeOpenPicture = Nothing
        Me.fgSaleList.OutlineCol = -1
        Me.fgSaleList.Size = New System.Drawing.Size(377, 606)
        Me.fgSaleList.StyleInfo = resources.GetString("fgSaleList.StyleInfo")
        Me.fgSaleList.TabIndex = 0
        Me.fgSaleList.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabCust
        '
        Me.tabCust.CaptionText = "客戶資料編輯"
        Me.tabCust.Controls.Add(Me.txtCustNo)
        Me.tabCust.Controls.Add(Me.grpRMTCust)
        Me.tabCust.Controls.Add(Me.cmdSaveCust)
        Me.tabCust.Controls.Add(Me.lblCSales)
        Me.tabCust.Controls.Add(Me.Label26)
        Me.tabCust.Controls.Add(Me.txtRemark2)
        Me.tabCust.Controls.Add(Me.txtRemark1)
        Me.tabCust.Controls.Add(Me.txtCustMark)
        Me.tabCust.Controls.Add(Me.txtBillAddr2)
        Me.tabCust.Controls.Add(Me.txtBillAddr1)
        Me.tabCust.Controls.Add(Me.txtEMail)
        Me.tabCust.Controls.Add(Me.txtDept)
        Me.tabCust.Controls.Add(Me.cboPayType)
        Me.tabCust.Controls.Add(Me.txtZip)
        Me.tabCust.Controls.Add(Me.txtBNo2)
        Me.tabCust.Controls.Add(Me.txtBNo1)
        Me.tabCust.Controls.Add(Me.txtFAX)
        Me.tabCust.Controls.Add(Me.txtTel)
        Me.tabCust.Controls.Add(Me.txtCustSName)
        Me.tabCust.Controls.Add(Me.Label25)
        Me.tabCust.Controls.Add(Me.Label24)
        Me.tabCust.Controls.Add(Me.Label22)
        Me.tabCust.Controls.Add(Me.Label21)
        Me.tabCust.Controls.Add(Me.Label20)
        Me.tabCust.Controls.Add(Me.Label19)
        Me.tabCust.Controls.Add(Me.Label18)
        Me.tabCust.Controls.Add(Me.Label17)
        Me.tabCust.Controls.Add(Me.Label16)
        Me.tabCust.Controls.Add(Me.Label15)
        Me.tabCust.Controls.Add(Me.Label14)
        Me.tabCust.Controls.Add(Me.Label13)
        Me.tabCust.Controls.Add(Me.Label12)
        Me.tabCust.Controls.Add(Me.Label11)
        Me.tabCust.Controls.Add(Me.Label10)
        Me.tabCust.Controls.Add(Me.Label9)
        Me.tabCust.Controls.Add(Me.txtCustName)
        Me.tabCust.Location = New System.Drawing.Point(1, 31)
        Me.tabCust.Name = "tabCust"
        Me.tabCust.Size = New System.Drawing.Size(1006, 617)
        Me.tabCust.TabIndex = 5
        Me.tabCust.Text = "客戶資料編輯"
        '
        'txtCustNo
        '
        Me.txtCustNo.Location = New System.Drawing.Point(168, 32)
        Me.txtCustNo.Name = "txtCustNo"
        Me.txtCustNo.Size = New System.Drawing.Size(284, 27)
        Me.txtCustNo.TabIndex = 0
        '
        'grpRMTCust
        '
        Me.grpRMTCust.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.grpRMTCust.Controls.Add(Me.cboStoreName)
        Me.grpRMTCust.Controls.Add(Me.Label61)
        Me.grpRMTCust.Controls.Add(Me.cboStoreType)
        Me.grpRMTCust.Controls.Add(Me.Label58)
        Me.grpRMTCust.Location = New System.Drawing.Point(96, 472)
        Me.grpRMTCust.Name = "grpRMTCust"
        Me.grpRMTCust.Size = New System.Drawing.Size(624, 91)
        Me.grpRMTCust.TabIndex = 51
        Me.grpRMTCust.TabStop = False
        Me.grpRMTCust.Text = "客服系統(RMT)的客戶對應"
        '
        'cboStoreName
        '
        Me.cboStoreName.FormattingEnabled = True
        Me.cboStoreName.Location = New System.Drawing.Point(367, 42)
        Me.cboStoreName.Name = "cboStoreName"
        Me.cboStoreName.Size = New System.Drawing.Size(218, 24)
        Me.cboStoreName.TabIndex = 1
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(289, 46)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(72, 16)
        Me.Label61.TabIndex = 35
        Me.Label61.Text = "客戶店名"
        '
        'cboStoreType
        '
        Me.cboStoreType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStoreType.FormattingEnabled = True
        Me.cboStoreType.Location = New System.Drawing.Point(114, 42)
        Me.cboStoreType.Name = "cboStoreType"
        Me.cboStoreType.Size = New System.Drawing.Size(160, 24)
        Me.cboStoreType.TabIndex = 0
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(36, 46)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(72, 16)
        Me.Label58.TabIndex = 33
        Me.Label58.Text = "客戶類別"
        '
        'cmdSaveCust
        '
        Me.cmdSaveCust.Location = New System.Drawing.Point(812, 507)
        Me.cmdSaveCust.Name = "cmdSaveCust"
        Me.cmdSaveCust.Size = New System.Drawing.Size(121, 39)
        Me.cmdSaveCust.TabIndex = 16
        Me.cmdSaveCust.Text = "存檔"
        Me.cmdSaveCust.UseVisualStyleBackColor = True
        '
        'lblCSales
        '
        Me.lblCSales.BackColor = System.Drawing.Color.Transparent
        Me.lblCSales.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSales.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblCSales.Location = New System.Drawing.Point(712, 30)
        Me.lblCSales.Name = "lblCSales"
        Me.lblCSales.Size = New System.Drawing.Size(222, 27)
        Me.lblCSales.TabIndex = 48
        Me.lblCSales.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(650, 35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 16)
        Me.Label26.TabIndex = 47
        Me.Label26.Text = "業務員"
        '
        'txtRemark2
        '
        Me.txtRemark2.Location = New System.Drawing.Point(586, 415)
        Me.txtRemark2.Name = "txtRemark2"
        Me.txtRemark2.Size = New System.Drawing.Size(348, 27)
        Me.txtRemark2.TabIndex = 15
        '
        'txtRemark1
        '
        Me.txtRemark1.Location = New System.Drawing.Point(168, 415)
        Me.txtRemark1.Name = "txtRemark1"
        Me.txtRemark1.Size = New System.Drawing.Size(348, 27)
        Me.txtRemark1.TabIndex = 14
        '
        'txtCustMark
        '
        Me.txtCustMark.Location = New System.Drawing.Point(168, 360)
        Me.txtCustMark.Name = "txtCustMark"
        Me.txtCustMark.Size = New System.Drawing.Size(284, 27)
        Me.txtCustMark.TabIndex = 13
        '
        'txtBillAddr2
        '
        Me.txtBillAddr2.Location = New System.Drawing.Point(607, 305)
        Me.txtBillAddr2.Name = "txtBillAddr2"
        Me.txtBillAddr2.Size = New System.Drawing.Size(327, 27)
        Me.txtBillAddr2.TabIndex = 12
        Me.txtBillAddr2.Text = "台北南路二段12巷123弄477號12樓之五 122室"
        '
        'txtBillAddr1
        '
        Me.txtBillAddr1.Location = New System.Drawing.Point(329, 305)
        Me.txtBillAddr1.Name = "txtBillAddr1"
        Me.txtBillAddr1.Size = New System.Drawing.Size(173, 27)
        Me.txtBillAddr1.TabIndex = 11
        Me.txtBillAddr1.Text = "台北市大同區仁愛鎮"
        '
        'txtEMail
        '
        Me.txtEMail.Location = New System.Drawing.Point(168, 250)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(300, 27)
        Me.txtEMail.TabIndex = 9
        '
        'txtDept
        '
        Me.txtDept.Location = New System.Drawing.Point(716, 195)
        Me.txtDept.Name = "txtDept"
        Me.txtDept.Size = New System.Drawing.Size(218, 27)
        Me.txtDept.TabIndex = 8
        '
        'cboPayType
        '
        Me.cboPayType.FormattingEnabled = True
        Me.cboPayType.Location = New System.Drawing.Point(773, 141)
        Me.cboPayType.Name = "cboPayType"
        Me.cboPayType.Size = New System.Drawing.Size(160, 24)
        Me.cboPayType.TabIndex = 5
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(168, 305)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(55, 27)
        Me.txtZip.TabIndex = 10
        Me.txtZip.Text = "12345"
        '
        'txtBNo2
        '
        Me.txtBNo2.Location = New System.Drawing.Point(472, 195)
        Me.txtBNo2.Name = "txtBNo2"
        Me.txtBNo2.Size = New System.Drawing.Size(86, 27)
        Me.txtBNo2.TabIndex = 7
        Me.txtBNo2.Text = "12345678"
        '
        'txtBNo1
        '
        Me.txtBNo1.Location = New System.Drawing.Point(168, 195)
        Me.txtBNo1.Name = "txtBNo1"
        Me.txtBNo1.Size = New System.Drawing.Size(86, 27)
        Me.txtBNo1.TabIndex = 6
        '
        'txtFAX
        '
        Me.txtFAX.Location = New System.Drawing.Point(472, 140)
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Size = New System.Drawing.Size(174, 27)
        Me.txtFAX.TabIndex = 4
        '
        'txtTel
        '
        Me.txtTel.Location = New System.Drawing.Point(168, 140)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(174, 27)
        Me.txtTel.TabIndex = 3
        '
        'txtCustSName
        '
        Me.txtCustSName.Location = New System.Drawing.Point(650, 85)
        Me.txtCustSName.Name = "txtCustSName"
        Me.txtCustSName.Size = New System.Drawing.Size(284, 27)
        Me.txtCustSName.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(695, 145)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 16)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "付款方式"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(93, 35)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 16)
        Me.Label24.TabIndex = 30
        Me.Label24.Text = "客戶編號"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(532, 420)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 16)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "備註2"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(117, 420)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 16)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "備註1"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(93, 365)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 16)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "特殊事項"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(524, 310)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 16)
        Me.Label19.TabIndex = 25
        Me.Label19.Text = "地址-門牌"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(246, 310)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 16)
        Me.Label18.TabIndex = 24
        Me.Label18.Text = "地址-縣市"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(93, 310)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(72, 16)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "郵遞區號"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(93, 255)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 16)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "電子信箱"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(638, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 16)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "聯絡單位"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(346, 200)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 16)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "鯨躍申請的統編"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(85, 200)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "統一編號1"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(426, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "傳真"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(125, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "電話"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(604, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "簡稱"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(93, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "客戶名稱"
        '
        'txtCustName
        '
        Me.txtCustName.Location = New System.Drawing.Point(168, 85)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(425, 27)
        Me.txtCustName.TabIndex = 1
        '
        'tabRECV
        '
        Me.tabRECV.Controls.Add(Me.plRecvO)
        Me.tabRECV.Controls.Add(Me.plRecvI)
        Me.tabRECV.Controls.Add(Me.GroupBox5)
        Me.tabRECV.Controls.Add(Me.fgRecvI)
        Me.tabRECV.Location = New System.Drawing.Point(1, 31)
        Me.tabRECV.Name = "tabRECV"
        Me.tabRECV.Size = New System.Drawing.Size(1006, 617)
        Me.tabRECV.TabIndex = 6
        Me.tabRECV.Text = "收款登錄"
        '
        'plRecvO
        '
        Me.plRecvO.BackColor = System.Drawing.Color.Transparent
        Me.plRecvO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.plRecvO.Controls.Add(Me.optRecvRemark4)
        Me.plRecvO.Controls.Add(Me.optRecvRemark3)
        Me.plRecvO.Controls.Add(Me.optRecvRemark2)
        Me.plRecvO.Controls.Add(Me.optRecvRemark1)
        Me.plRecvO.Controls.Add(Me.Label49)
        Me.plRecvO.Controls.Add(Me.txtRecvRemark)
        Me.plRecvO.Controls.Add(Me.plPayMode1)
        Me.plRecvO.Controls.Add(Me.cboPayMode)
        Me.plRecvO.Controls.Add(Me.Label4)
        Me.plRecvO.Controls.Add(Me.Label1)
        Me.plRecvO.Controls.Add(Me.txtRecvAmt)
        Me.plRecvO.Controls.Add(Me.txtRecvDate)
        Me.plRecvO.Controls.Add(Me.cmdRecvDate)
        Me.plRecvO.Controls.Add(Me.cmdAddRecvO)
        Me.plRecvO.Controls.Add(Me.plPayMode2)
        Me.plRecvO.Location = New System.Drawing.Point(321, 326)
        Me.plRecvO.Name = "plRecvO"
        Me.plRecvO.Size = New System.Drawing.Size(673, 283)
        Me.plRecvO.TabIndex = 6
        '
        'optRecvRemark4
        '
        Me.optRecvRemark4.AutoSize = True
        Me.optRecvRemark4.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optRecvRemark4.Location = New System.Drawing.Point(451, 240)
        Me.optRecvRemark4.Name = "optRecvRemark4"
        Me.optRecvRemark4.Size = New System.Drawing.Size(47, 16)
        Me.optRecvRemark4.TabIndex = 61
        Me.optRecvRemark4.TabStop = True
        Me.optRecvRemark4.Text = "被凹"
        Me.optRecvRemark4.UseVisualStyleBackColor = False
        '
        'optRecvRemark3
        '
        Me.optRecvRemark3.AutoSize = True
        Me.optRecvRemark3.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optRecvRemark3.Location = New System.Drawing.Point(315, 240)
        Me.optRecvRemark3.Name = "optRecvRemark3"
        Me.optRecvRemark3.Size = New System.Drawing.Size(95, 16)
        Me.optRecvRemark3.TabIndex = 60
        Me.optRecvRemark3.TabStop = True
        Me.optRecvRemark3.Text = "收款日期未定"
        Me.optRecvRemark3.UseVisualStyleBackColor = False
        '
        'optRecvRemark2
        '
        Me.optRecvRemark2.AutoSize = True
        Me.optRecvRemark2.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optRecvRemark2.Location = New System.Drawing.Point(231, 240)
        Me.optRecvRemark2.Name = "optRecvRemark2"
        Me.optRecvRemark2.Size = New System.Drawing.Size(47, 16)
        Me.optRecvRemark2.TabIndex = 7
        Me.optRecvRemark2.TabStop = True
        Me.optRecvRemark2.Text = "尾款"
        Me.optRecvRemark2.UseVisualStyleBackColor = False
        '
        'optRecvRemark1
        '
        Me.optRecvRemark1.AutoSize = True
        Me.optRecvRemark1.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.optRecvRemark1.Location = New System.Drawing.Point(144, 240)
        Me.optRecvRemark1.Name = "optRecvRemark1"
        Me.optRecvRemark1.Size = New System.Drawing.Size(47, 16)
        Me.optRecvRemark1.TabIndex = 6
        Me.optRecvRemark1.TabStop = True
        Me.optRecvRemark1.Text = "訂金"
        Me.optRecvRemark1.UseVisualStyleBackColor = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(98, 198)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(40, 16)
        Me.Label49.TabIndex = 59
        Me.Label49.Text = "備註"
        '
        'txtRecvRemark
        '
        Me.txtRecvRemark.Location = New System.Drawing.Point(144, 195)
        Me.txtRecvRemark.Name = "txtRecvRemark"
        Me.txtRecvRemark.Size = New System.Drawing.Size(399, 27)
        Me.txtRecvRemark.TabIndex = 5
        Me.txtRecvRemark.Text = "2000/02/09"
        '
        'plPayMode1
        '
        Me.plPayMode1.Controls.Add(Me.Label37)
        Me.plPayMode1.Controls.Add(Me.txtNoteNo)
        Me.plPayMode1.Controls.Add(Me.txtNoteDate)
        Me.plPayMode1.Controls.Add(Me.cmdNoteDate)
        Me.plPayMode1.Location = New System.Drawing.Point(13, 102)
        Me.plPayMode1.Name = "plPayMode1"
        Me.plPayMode1.Size = New System.Drawing.Size(641, 78)
        Me.plPayMode1.TabIndex = 3
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(288, 25)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(72, 16)
        Me.Label37.TabIndex = 56
        Me.Label37.Text = "支票號碼"
        '
        'txtNoteNo
        '
        Me.txtNoteNo.Location = New System.Drawing.Point(371, 22)
        Me.txtNoteNo.Name = "txtNoteNo"
        Me.txtNoteNo.Size = New System.Drawing.Size(203, 27)
        Me.txtNoteNo.TabIndex = 1
        Me.txtNoteNo.Text = "2000/02/09"
        '
        'txtNoteDate
        '
        Me.txtNoteDate.Location = New System.Drawing.Point(133, 22)
        Me.txtNoteDate.Name = "txtNoteDate"
        Me.txtNoteDate.Size = New System.Drawing.Size(113, 27)
        Me.txtNoteDate.TabIndex = 0
        Me.txtNoteDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdNoteDate
        '
        Me.cmdNoteDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdNoteDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNoteDate.Location = New System.Drawing.Point(29, 19)
        Me.cmdNoteDate.Name = "cmdNoteDate"
        Me.cmdNoteDate.Size = New System.Drawing.Size(98, 29)
        Me.cmdNoteDate.TabIndex = 23
        Me.cmdNoteDate.Text = "支票到期日"
        Me.cmdNoteDate.UseVisualStyleBackColor = False
        '
        'cboPayMode
        '
        Me.cboPayMode.FormattingEnabled = True
        Me.cboPayMode.Location = New System.Drawing.Point(406, 19)
        Me.cboPayMode.Name = "cboPayMode"
        Me.cboPayMode.Size = New System.Drawing.Size(160, 24)
        Me.cboPayMode.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(328, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "付款方式"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "付款金額"
        '
        'txtRecvAmt
        '
        Me.txtRecvAmt.Location = New System.Drawing.Point(144, 69)
        Me.txtRecvAmt.Name = "txtRecvAmt"
        Me.txtRecvAmt.Size = New System.Drawing.Size(98, 27)
        Me.txtRecvAmt.TabIndex = 2
        Me.txtRecvAmt.Text = "2000/02/09"
        Me.txtRecvAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRecvDate
        '
        Me.txtRecvDate.Location = New System.Drawing.Point(144, 19)
        Me.txtRecvDate.Name = "txtRecvDate"
        Me.txtRecvDate.Size = New System.Drawing.Size(113, 27)
        Me.txtRecvDate.TabIndex = 0
        Me.txtRecvDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdRecvDate
        '
        Me.cmdRecvDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdRecvDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRecvDate.Location = New System.Drawing.Point(45, 18)
        Me.cmdRecvDate.Name = "cmdRecvDate"
        Me.cmdRecvDate.Size = New System.Drawing.Size(93, 29)
        Me.cmdRecvDate.TabIndex = 21
        Me.cmdRecvDate.Text = "付款日期"
        Me.cmdRecvDate.UseVisualStyleBackColor = False
        '
        'cmdAddRecvO
        '
        Me.cmdAddRecvO.Location = New System.Drawing.Point(538, 229)
        Me.cmdAddRecvO.Name = "cmdAddRecvO"
        Me.cmdAddRecvO.Size = New System.Drawing.Size(128, 42)
        Me.cmdAddRecvO.TabIndex = 6
        Me.cmdAddRecvO.Text = "新增"
        Me.cmdAddRecvO.UseVisualStyleBackColor = True
        '
        'plPayMode2
        '
        Me.plPayMode2.Controls.Add(Me.Label45)
        Me.plPayMode2.Controls.Add(Me.Label41)
        Me.plPayMode2.Controls.Add(Me.txtBankNo)
        Me.plPayMode2.Controls.Add(Me.txtBankRmk)
        Me.plPayMode2.Location = New System.Drawing.Point(13, 102)
        Me.plPayMode2.Name = "plPayMode2"
        Me.plPayMode2.Size = New System.Drawing.Size(641, 78)
        Me.plPayMode2.TabIndex = 4
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(55, 25)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 16)
        Me.Label45.TabIndex = 57
        Me.Label45.Text = "匯款銀行"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(288, 25)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 16)
        Me.Label41.TabIndex = 56
        Me.Label41.Text = "匯款帳號"
        '
        'txtBankNo
        '
        Me.txtBankNo.Location = New System.Drawing.Point(371, 22)
        Me.txtBankNo.Name = "txtBankNo"
        Me.txtBankNo.Size = New System.Drawing.Size(203, 27)
        Me.txtBankNo.TabIndex = 1
        Me.txtBankNo.Text = "2000/02/09"
        '
        'txtBankRmk
        '
        Me.txtBankRmk.Location = New System.Drawing.Point(133, 22)
        Me.txtBankRmk.Name = "txtBankRmk"
        Me.txtBankRmk.Size = New System.Drawing.Size(113, 27)
        Me.txtBankRmk.TabIndex = 0
        '
        'plRecvI
        '
        Me.plRecvI.BackColor = System.Drawing.Color.Transparent
        Me.plRecvI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.plRecvI.Controls.Add(Me.lblClearDate)
        Me.plRecvI.Controls.Add(Me.Label63)
        Me.plRecvI.Controls.Add(Me.lblNotPaid)
        Me.plRecvI.Controls.Add(Me.Label53)
        Me.plRecvI.Controls.Add(Me.lblSlipNo)
        Me.plRecvI.Controls.Add(Me.Label51)
        Me.plRecvI.Controls.Add(Me.lblIouAmt)
        Me.plRecvI.Controls.Add(Me.Label47)
        Me.plRecvI.Controls.Add(Me.chkClearBill)
        Me.plRecvI.Controls.Add(Me.lblInvNo)
        Me.plRecvI.Controls.Add(Me.Label43)
        Me.plRecvI.Controls.Add(Me.lblCustName)
        Me.plRecvI.Controls.Add(Me.Label39)
        Me.plRecvI.Controls.Add(Me.lblIouDate)
        Me.plRecvI.Controls.Add(Me.Label35)
        Me.plRecvI.Controls.Add(Me.lblIouNo)
        Me.plRecvI.Controls.Add(Me.Label2)
        Me.plRecvI.Location = New System.Drawing.Point(320, 10)
        Me.plRecvI.Name = "plRecvI"
        Me.plRecvI.Size = New System.Drawing.Size(674, 118)
        Me.plRecvI.TabIndex = 5
        '
        'lblClearDate
        '
        Me.lblClearDate.BackColor = System.Drawing.Color.Transparent
        Me.lblClearDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblClearDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblClearDate.Location = New System.Drawing.Point(527, 78)
        Me.lblClearDate.Name = "lblClearDate"
        Me.lblClearDate.Size = New System.Drawing.Size(102, 27)
        Me.lblClearDate.TabIndex = 73
        Me.lblClearDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(449, 83)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(72, 16)
        Me.Label63.TabIndex = 72
        Me.Label63.Text = "結清日期"
        '
        'lblNotPaid
        '
        Me.lblNotPaid.BackColor = System.Drawing.Color.Transparent
        Me.lblNotPaid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNotPaid.ForeColor = System.Drawing.Color.Red
        Me.lblNotPaid.Location = New System.Drawing.Point(320, 79)
        Me.lblNotPaid.Name = "lblNotPaid"
        Me.lblNotPaid.Size = New System.Drawing.Size(108, 27)
        Me.lblNotPaid.TabIndex = 71
        Me.lblNotPaid.Text = "9999"
        Me.lblNotPaid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(242, 83)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(72, 16)
        Me.Label53.TabIndex = 70
        Me.Label53.Text = "未收金額"
        '
        'lblSlipNo
        '
        Me.lblSlipNo.BackColor = System.Drawing.Color.Transparent
        Me.lblSlipNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSlipNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSlipNo.Location = New System.Drawing.Point(89, 79)
        Me.lblSlipNo.Name = "lblSlipNo"
        Me.lblSlipNo.Size = New System.Drawing.Size(125, 27)
        Me.lblSlipNo.TabIndex = 69
        Me.lblSlipNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(9, 84)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(72, 16)
        Me.Label51.TabIndex = 68
        Me.Label51.Text = "傳票號碼"
        '
        'lblIouAmt
        '
        Me.lblIouAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblIouAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIouAmt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblIouAmt.Location = New System.Drawing.Point(320, 44)
        Me.lblIouAmt.Name = "lblIouAmt"
        Me.lblIouAmt.Size = New System.Drawing.Size(108, 27)
        Me.lblIouAmt.TabIndex = 67
        Me.lblIouAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(242, 48)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(72, 16)
        Me.Label47.TabIndex = 66
        Me.Label47.Text = "應收金額"
        '
        'chkClearBill
        '
        Me.chkClearBill.AutoSize = True
        Me.chkClearBill.Enabled = False
        Me.chkClearBill.Location = New System.Drawing.Point(482, 47)
        Me.chkClearBill.Name = "chkClearBill"
        Me.chkClearBill.Size = New System.Drawing.Size(60, 16)
        Me.chkClearBill.TabIndex = 65
        Me.chkClearBill.Text = "已結清"
        Me.chkClearBill.UseVisualStyleBackColor = True
        '
        'lblInvNo
        '
        Me.lblInvNo.BackColor = System.Drawing.Color.Transparent
        Me.lblInvNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInvNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblInvNo.Location = New System.Drawing.Point(89, 44)
        Me.lblInvNo.Name = "lblInvNo"
        Me.lblInvNo.Size = New System.Drawing.Size(125, 27)
        Me.lblInvNo.TabIndex = 64
        Me.lblInvNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(9, 49)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 16)
        Me.Label43.TabIndex = 63
        Me.Label43.Text = "發票號碼"
        '
        'lblCustName
        '
        Me.lblCustName.BackColor = System.Drawing.Color.Transparent
        Me.lblCustName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCustName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCustName.Location = New System.Drawing.Point(482, 9)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(147, 27)
        Me.lblCustName.TabIndex = 60
        Me.lblCustName.Text = "7777"
        Me.lblCustName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(433, 14)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(40, 16)
        Me.Label39.TabIndex = 59
        Me.Label39.Text = "客戶"
        '
        'lblIouDate
        '
        Me.lblIouDate.BackColor = System.Drawing.Color.Transparent
        Me.lblIouDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIouDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblIouDate.Location = New System.Drawing.Point(320, 9)
        Me.lblIouDate.Name = "lblIouDate"
        Me.lblIouDate.Size = New System.Drawing.Size(102, 27)
        Me.lblIouDate.TabIndex = 58
        Me.lblIouDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(242, 14)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(72, 16)
        Me.Label35.TabIndex = 57
        Me.Label35.Text = "銷貨日期"
        '
        'lblIouNo
        '
        Me.lblIouNo.BackColor = System.Drawing.Color.Transparent
        Me.lblIouNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIouNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblIouNo.Location = New System.Drawing.Point(89, 9)
        Me.lblIouNo.Name = "lblIouNo"
        Me.lblIouNo.Size = New System.Drawing.Size(129, 27)
        Me.lblIouNo.TabIndex = 54
        Me.lblIouNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "應收單號"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.cmdNotPaid)
        Me.GroupBox5.Controls.Add(Me.cmdDeleteRecvO)
        Me.GroupBox5.Controls.Add(Me.fgRecvO)
        Me.GroupBox5.Location = New System.Drawing.Point(320, 141)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(675, 179)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "收款記錄"
        '
        'cmdNotPaid
        '
        Me.cmdNotPaid.Location = New System.Drawing.Point(592, 26)
        Me.cmdNotPaid.Name = "cmdNotPaid"
        Me.cmdNotPaid.Size = New System.Drawing.Size(75, 42)
        Me.cmdNotPaid.TabIndex = 3
        Me.cmdNotPaid.Text = "未收款"
        Me.cmdNotPaid.UseVisualStyleBackColor = True
        '
        'cmdDeleteRecvO
        '
        Me.cmdDeleteRecvO.Location = New System.Drawing.Point(592, 131)
        Me.cmdDeleteRecvO.Name = "cmdDeleteRecvO"
        Me.cmdDeleteRecvO.Size = New System.Drawing.Size(75, 42)
        Me.cmdDeleteRecvO.TabIndex = 2
        Me.cmdDeleteRecvO.Text = "刪除"
        Me.cmdDeleteRecvO.UseVisualStyleBackColor = True
        '
        'fgRecvO
        '
        Me.fgRecvO.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgRecvO.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgRecvO.Location = New System.Drawing.Point(17, 26)
        Me.fgRecvO.Name = "fgRecvO"
        Me.fgRecvO.NodeClosedPicture = Nothing
        Me.fgRecvO.NodeOpenPicture = Nothing
        Me.fgRecvO.OutlineCol = -1
        Me.fgRecvO.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgRecvO.Size = New System.Drawing.Size(569, 147)
        Me.fgRecvO.StyleInfo = resources.GetString("fgRecvO.StyleInfo")
        Me.fgRecvO.TabIndex = 0
        Me.fgRecvO.TreeColor = System.Drawing.Color.DarkGray
        '
        'fgRecvI
        '
        Me.fgRecvI.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgRecvI.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgRecvI.Location = New System.Drawing.Point(12, 3)
        Me.fgRecvI.Name = "fgRecvI"
        Me.fgRecvI.NodeClosedPicture = Nothing
        Me.fgRecvI.NodeOpenPicture = Nothing
        Me.fgRecvI.OutlineCol = -1
        Me.fgRecvI.Size = New System.Drawing.Size(297, 606)
        Me.fgRecvI.StyleInfo = resources.GetString("fgRecvI.StyleInfo")
        Me.fgRecvI.TabIndex = 1
        Me.fgRecvI.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabResult
        '
        Me.tabResult.Controls.Add(Me.cmdSave)
        Me.tabResult.Controls.Add(Me.lblSumTotal)
        Me.tabResult.Controls.Add(Me.lblQueryDateE)
        Me.tabResult.Controls.Add(Me.Label59)
        Me.tabResult.Controls.Add(Me.lblQueryDateB)
        Me.tabResult.Controls.Add(Me.lblQueryTitle)
        Me.tabResult.Controls.Add(Me.fgQueryData)
        Me.tabResult.Location = New System.Drawing.Point(1, 31)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.Size = New System.Drawing.Size(1006, 617)
        Me.tabResult.TabIndex = 8
        Me.tabResult.Text = "查詢結果"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(874, 24)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(121, 39)
        Me.cmdSave.TabIndex = 79
        Me.cmdSave.Text = "存成CSV"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lblSumTotal
        '
        Me.lblSumTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblSumTotal.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblSumTotal.Location = New System.Drawing.Point(11, 578)
        Me.lblSumTotal.Name = "lblSumTotal"
        Me.lblSumTotal.Size = New System.Drawing.Size(984, 25)
        Me.lblSumTotal.TabIndex = 78
        Me.lblSumTotal.Text = "查詢日期"
        '
        'lblQueryDateE
        '
        Me.lblQueryDateE.BackColor = System.Drawing.Color.Transparent
        Me.lblQueryDateE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblQueryDateE.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblQueryDateE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQueryDateE.Location = New System.Drawing.Point(327, 24)
        Me.lblQueryDateE.Name = "lblQueryDateE"
        Me.lblQueryDateE.Size = New System.Drawing.Size(153, 27)
        Me.lblQueryDateE.TabIndex = 77
        Me.lblQueryDateE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label59.Location = New System.Drawing.Point(295, 27)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(31, 21)
        Me.Label59.TabIndex = 76
        Me.Label59.Text = "～"
        '
        'lblQueryDateB
        '
        Me.lblQueryDateB.BackColor = System.Drawing.Color.Transparent
        Me.lblQueryDateB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblQueryDateB.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblQueryDateB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQueryDateB.Location = New System.Drawing.Point(141, 24)
        Me.lblQueryDateB.Name = "lblQueryDateB"
        Me.lblQueryDateB.Size = New System.Drawing.Size(153, 27)
        Me.lblQueryDateB.TabIndex = 75
        Me.lblQueryDateB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQueryTitle
        '
        Me.lblQueryTitle.AutoSize = True
        Me.lblQueryTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblQueryTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblQueryTitle.Location = New System.Drawing.Point(40, 27)
        Me.lblQueryTitle.Name = "lblQueryTitle"
        Me.lblQueryTitle.Size = New System.Drawing.Size(94, 21)
        Me.lblQueryTitle.TabIndex = 74
        Me.lblQueryTitle.Text = "查詢日期"
        '
        'fgQueryData
        '
        Me.fgQueryData.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgQueryData.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgQueryData.Location = New System.Drawing.Point(12, 84)
        Me.fgQueryData.Name = "fgQueryData"
        Me.fgQueryData.NodeClosedPicture = Nothing
        Me.fgQueryData.NodeOpenPicture = Nothing
        Me.fgQueryData.OutlineCol = -1
        Me.fgQueryData.Size = New System.Drawing.Size(983, 476)
        Me.fgQueryData.StyleInfo = resources.GetString("fgQueryData.StyleInfo")
        Me.fgQueryData.TabIndex = 1
        Me.fgQueryData.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabOther
        '
        Me.tabOther.Controls.Add(Me.GroupBox6)
        Me.tabOther.Controls.Add(Me.GroupBox8)
        Me.tabOther.Controls.Add(Me.GroupBox7)
        Me.tabOther.Location = New System.Drawing.Point(1, 31)
        Me.tabOther.Name = "tabOther"
        Me.tabOther.Size = New System.Drawing.Size(1006, 617)
        Me.tabOther.TabIndex = 7
        Me.tabOther.Text = "其它"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdRefersh)
        Me.GroupBox6.Controls.Add(Me.cmdSaveOrder)
        Me.GroupBox6.Controls.Add(Me.cmdDown)
        Me.GroupBox6.Controls.Add(Me.cmdUP)
        Me.GroupBox6.Controls.Add(Me.fgSale_S)
        Me.GroupBox6.Controls.Add(Me.txtCustNameP)
        Me.GroupBox6.Controls.Add(Me.cmdPickCust)
        Me.GroupBox6.Location = New System.Drawing.Point(319, 115)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(676, 391)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "設定客戶銷貨記錄的排列順序"
        '
        'cmdRefersh
        '
        Me.cmdRefersh.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdRefersh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRefersh.Location = New System.Drawing.Point(577, 59)
        Me.cmdRefersh.Name = "cmdRefersh"
        Me.cmdRefersh.Size = New System.Drawing.Size(93, 29)
        Me.cmdRefersh.TabIndex = 30
        Me.cmdRefersh.Text = "重新整理"
        Me.cmdRefersh.UseVisualStyleBackColor = False
        '
        'cmdSaveOrder
        '
        Me.cmdSaveOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdSaveOrder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSaveOrder.Location = New System.Drawing.Point(577, 358)
        Me.cmdSaveOrder.Name = "cmdSaveOrder"
        Me.cmdSaveOrder.Size = New System.Drawing.Size(93, 29)
        Me.cmdSaveOrder.TabIndex = 29
        Me.cmdSaveOrder.Text = "儲存順序"
        Me.cmdSaveOrder.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDown.Location = New System.Drawing.Point(577, 282)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(93, 29)
        Me.cmdDown.TabIndex = 28
        Me.cmdDown.Text = "下移"
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'cmdUP
        '
        Me.cmdUP.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdUP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUP.Location = New System.Drawing.Point(577, 247)
        Me.cmdUP.Name = "cmdUP"
        Me.cmdUP.Size = New System.Drawing.Size(93, 29)
        Me.cmdUP.TabIndex = 27
        Me.cmdUP.Text = "上移"
        Me.cmdUP.UseVisualStyleBackColor = False
        '
        'fgSale_S
        '
        Me.fgSale_S.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgSale_S.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.fgSale_S.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSale_S.Location = New System.Drawing.Point(18, 59)
        Me.fgSale_S.Name = "fgSale_S"
        Me.fgSale_S.NodeClosedPicture = Nothing
        Me.fgSale_S.NodeOpenPicture = Nothing
        Me.fgSale_S.OutlineCol = -1
        Me.fgSale_S.Size = New System.Drawing.Size(553, 326)
        Me.fgSale_S.StyleInfo = resources.GetString("fgSale_S.StyleInfo")
        Me.fgSale_S.TabIndex = 26
        Me.fgSale_S.TreeColor = System.Drawing.Color.DarkGray
        '
        'txtCustNameP
        '
        Me.txtCustNameP.Location = New System.Drawing.Point(117, 26)
        Me.txtCustNameP.Name = "txtCustNameP"
        Me.txtCustNameP.ReadOnly = True
        Me.txtCustNameP.Size = New System.Drawing.Size(246, 27)
        Me.txtCustNameP.TabIndex = 24
        '
        'cmdPickCust
        '
        Me.cmdPickCust.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.cmdPickCust.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPickCust.Location = New System.Drawing.Point(18, 25)
        Me.cmdPickCust.Name = "cmdPickCust"
        Me.cmdPickCust.Size = New System.Drawing.Size(93, 29)
        Me.cmdPickCust.TabIndex = 25
        Me.cmdPickCust.Text = "客戶別"
        Me.cmdPickCust.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.chkNextLoginPWD)
        Me.GroupBox8.Controls.Add(Me.Label54)
        Me.GroupBox8.Controls.Add(Me.txtLoginPWD)
        Me.GroupBox8.Location = New System.Drawing.Point(319, 8)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(676, 91)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "作業選項"
        '
        'chkNextLoginPWD
        '
        Me.chkNextLoginPWD.Location = New System.Drawing.Point(309, 29)
        Me.chkNextLoginPWD.Name = "chkNextLoginPWD"
        Me.chkNextLoginPWD.Size = New System.Drawing.Size(226, 20)
        Me.chkNextLoginPWD.TabIndex = 58
        Me.chkNextLoginPWD.Text = "下次登入時要需入密碼"
        Me.chkNextLoginPWD.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(39, 31)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(72, 16)
        Me.Label54.TabIndex = 56
        Me.Label54.Text = "登入密碼"
        '
        'txtLoginPWD
        '
        Me.txtLoginPWD.Location = New System.Drawing.Point(117, 26)
        Me.txtLoginPWD.Name = "txtLoginPWD"
        Me.txtLoginPWD.Size = New System.Drawing.Size(146, 27)
        Me.txtLoginPWD.TabIndex = 55
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.cmdAddCust)
        Me.GroupBox7.Controls.Add(Me.cmdDelteCust)
        Me.GroupBox7.Controls.Add(Me.fgCust)
        Me.GroupBox7.Location = New System.Drawing.Point(14, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(286, 603)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "常用客戶"
        '
        'cmdAddCust
        '
        Me.cmdAddCust.Location = New System.Drawing.Point(15, 546)
        Me.cmdAddCust.Name = "cmdAddCust"
        Me.cmdAddCust.Size = New System.Drawing.Size(121, 39)
        Me.cmdAddCust.TabIndex = 3
        Me.cmdAddCust.Text = "加入"
        Me.cmdAddCust.UseVisualStyleBackColor = True
        '
        'cmdDelteCust
        '
        Me.cmdDelteCust.Location = New System.Drawing.Point(150, 546)
        Me.cmdDelteCust.Name = "cmdDelteCust"
        Me.cmdDelteCust.Size = New System.Drawing.Size(121, 39)
        Me.cmdDelteCust.TabIndex = 4
        Me.cmdDelteCust.Text = "刪除"
        Me.cmdDelteCust.UseVisualStyleBackColor = True
        '
        'fgCust
        '
        Me.fgCust.ColumnInfo = "10,1,0,0,0,130,Columns:"
        Me.fgCust.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgCust.Location = New System.Drawing.Point(15, 26)
        Me.fgCust.Name = "fgCust"
        Me.fgCust.NodeClosedPicture = Nothing
        Me.fgCust.NodeOpenPicture = Nothing
        Me.fgCust.OutlineCol = -1
        Me.fgCust.Size = New System.Drawing.Size(256, 502)
        Me.fgCust.StyleInfo = resources.GetString("fgCust.StyleInfo")
        Me.fgCust.TabIndex = 0
        Me.fgCust.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabInvSetting
        '
        Me.tabInvSetting.CaptionText = "發票設定"
        Me.tabInvSetting.Controls.Add(Me.cmdInvE_VOID)
        Me.tabInvSetting.Controls.Add(Me.cmdTestInv)
        Me.tabInvSetting.Controls.Add(Me.txtInvPrintPort)
        Me.tabInvSetting.Controls.Add(Me.txtInvPrintType)
        Me.tabInvSetting.Controls.Add(Me.cmdInvPrintPort)
        Me.tabInvSetting.Controls.Add(Me.cmdInvPrint)
        Me.tabInvSetting.Controls.Add(Me.cmdPrint)
        Me.tabInvSetting.Controls.Add(Me.cmdInvE_SetNextBatch)
        Me.tabInvSetting.Location = New System.Drawing.Point(1, 31)
        Me.tabInvSetting.Name = "tabInvSetting"
        Me.tabInvSetting.Size = New System.Drawing.Size(1006, 617)
        Me.tabInvSetting.TabIndex = 9
        Me.tabInvSetting.Text = "發票設定"
        '
        'cmdInvE_VOID
        '
        Me.cmdInvE_VOID.BackColor = System.Drawing.Color.Aquamarine
        Me.cmdInvE_VOID.Location = New System.Drawing.Point(73, 130)
        Me.cmdInvE_VOID.Name = "cmdInvE_VOID"
        Me.cmdInvE_VOID.Size = New System.Drawing.Size(175, 44)
        Me.cmdInvE_VOID.TabIndex = 39
        Me.cmdInvE_VOID.Text = "電子發票作廢"
        Me.cmdInvE_VOID.UseVisualStyleBackColor = False
        '
        'cmdTestInv
        '
        Me.cmdTestInv.BackColor = System.Drawing.Color.Orange
        Me.cmdTestInv.Location = New System.Drawing.Point(73, 296)
        Me.cmdTestInv.Name = "cmdTestInv"
        Me.cmdTestInv.Size = New System.Drawing.Size(98, 49)
        Me.cmdTestInv.TabIndex = 38
        Me.cmdTestInv.Text = "測試發票II"
        Me.cmdTestInv.UseVisualStyleBackColor = False
        Me.cmdTestInv.Visible = False
        '
        'txtInvPrintPort
        '
        Me.txtInvPrintPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvPrintPort.Location = New System.Drawing.Point(534, 225)
        Me.txtInvPrintPort.Name = "txtInvPrintPort"
        Me.txtInvPrintPort.ReadOnly = True
        Me.txtInvPrintPort.Size = New System.Drawing.Size(94, 27)
        Me.txtInvPrintPort.TabIndex = 37
        Me.txtInvPrintPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInvPrintType
        '
        Me.txtInvPrintType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvPrintType.Location = New System.Drawing.Point(534, 184)
        Me.txtInvPrintType.Name = "txtInvPrintType"
        Me.txtInvPrintType.ReadOnly = True
        Me.txtInvPrintType.Size = New System.Drawing.Size(94, 27)
        Me.txtInvPrintType.TabIndex = 36
        Me.txtInvPrintType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdInvPrintPort
        '
        Me.cmdInvPrintPort.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdInvPrintPort.Location = New System.Drawing.Point(370, 219)
        Me.cmdInvPrintPort.Name = "cmdInvPrintPort"
        Me.cmdInvPrintPort.Size = New System.Drawing.Size(158, 38)
        Me.cmdInvPrintPort.TabIndex = 35
        Me.cmdInvPrintPort.Text = "發票印表機連接埠"
        Me.cmdInvPrintPort.UseVisualStyleBackColor = False
        '
        'cmdInvPrint
        '
        Me.cmdInvPrint.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdInvPrint.Location = New System.Drawing.Point(370, 175)
        Me.cmdInvPrint.Name = "cmdInvPrint"
        Me.cmdInvPrint.Size = New System.Drawing.Size(158, 41)
        Me.cmdInvPrint.TabIndex = 34
        Me.cmdInvPrint.Text = "發票印表機型別"
        Me.cmdInvPrint.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.Orange
        Me.cmdPrint.Location = New System.Drawing.Point(370, 296)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(119, 49)
        Me.cmdPrint.TabIndex = 33
        Me.cmdPrint.Text = "測試列印發票"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdInvE_SetNextBatch
        '
        Me.cmdInvE_SetNextBatch.BackColor = System.Drawing.Color.Aquamarine
        Me.cmdInvE_SetNextBatch.Location = New System.Drawing.Point(73, 58)
        Me.cmdInvE_SetNextBatch.Name = "cmdInvE_SetNextBatch"
        Me.cmdInvE_SetNextBatch.Size = New System.Drawing.Size(175, 44)
        Me.cmdInvE_SetNextBatch.TabIndex = 28
        Me.cmdInvE_SetNextBatch.Text = "電子發票取號"
        Me.cmdInvE_SetNextBatch.UseVisualStyleBackColor = False
        '
        'fmMain
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.tabPage)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Name = "fmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.tabMode.ResumeLayout(False)
        Me.tabMode.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabOrderSPO.ResumeLayout(False)
        Me.tabOrderSPO.PerformLayout()
        CType(Me.fgSPO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabQuerySPO.ResumeLayout(False)
        CType(Me.fgSPOItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgSPOList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSale.ResumeLayout(False)
        Me.tabSale.PerformLayout()
        CType(Me.fgSale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.plSale.ResumeLayout(False)
        Me.plSale.PerformLayout()
        Me.tabQuerySale.ResumeLayout(False)
        Me.plSaleQuery.ResumeLayout(False)
        Me.plSaleQuery.PerformLayout()
        CType(Me.fgSaleItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgSaleList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCust.ResumeLayout(False)
        Me.tabCust.PerformLayout()
        Me.grpRMTCust.ResumeLayout(False)
        Me.grpRMTCust.PerformLayout()
        Me.tabRECV.ResumeLayout(False)
        Me.plRecvO.ResumeLayout(False)
        Me.plRecvO.PerformLayout()
        Me.plPayMode1.ResumeLayout(False)
        Me.plPayMode1.PerformLayout()
        Me.plPayMode2.ResumeLayout(False)
        Me.plPayMode2.PerformLayout()
        Me.plRecvI.ResumeLayout(False)
        Me.plRecvI.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.fgRecvO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgRecvI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabResult.ResumeLayout(False)
        Me.tabResult.PerformLayout()
        CType(Me.fgQueryData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOther.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.fgSale_S, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.fgCust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabInvSetting.ResumeLayout(False)
        Me.tabInvSetting.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabMode As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAddSale As System.Windows.Forms.Button
    Friend WithEvents txtSelectedCust As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectCust As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdQuerySPO As System.Windows.Forms.Button
    Friend WithEvents cmdAddSPO As System.Windows.Forms.Button
    Friend WithEvents tabOrderSPO As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgSPO As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents tabQuerySPO As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgSPOItem As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgSPOList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents tabSale As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdSaveSale As System.Windows.Forms.Button
    Friend WithEvents fgSale As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents plSale As System.Windows.Forms.Panel
    Friend WithEvents tabQuerySale As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents plSaleQuery As System.Windows.Forms.Panel
    Friend WithEvents cmdCopySale As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSale As System.Windows.Forms.Button
    Friend WithEvents cmdUpdateSale As System.Windows.Forms.Button
    Friend WithEvents fgSaleItem As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgSaleList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents tabCust As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdAddSTK As System.Windows.Forms.Button
    Friend WithEvents optCustOrder As System.Windows.Forms.RadioButton
    Friend WithEvents optDeptStock As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSPORemark As System.Windows.Forms.TextBox
    Friend WithEvents cmdSaveSPO As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSPODateE As System.Windows.Forms.TextBox
    Friend WithEvents txtSPODateB As System.Windows.Forms.TextBox
    Friend WithEvents txtSPODate As System.Windows.Forms.TextBox
    Friend WithEvents cmdSPODate As System.Windows.Forms.Button
    Friend WithEvents tabRECV As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabOther As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblSPO_TotalAmt As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdQuerySIN As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSPO As System.Windows.Forms.Button
    Friend WithEvents cmdUpdSPO As System.Windows.Forms.Button
    Friend WithEvents cmdCopySPO As System.Windows.Forms.Button
    Friend WithEvents chkHideQtyIsZero As System.Windows.Forms.CheckBox
    Friend WithEvents lblSPONo As System.Windows.Forms.Label
    Friend WithEvents lblSPONoTitle As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCSales As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtRemark2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRemark1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustMark As System.Windows.Forms.TextBox
    Friend WithEvents txtBillAddr2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBillAddr1 As System.Windows.Forms.TextBox
    Friend WithEvents txtEMail As System.Windows.Forms.TextBox
    Friend WithEvents txtDept As System.Windows.Forms.TextBox
    Friend WithEvents cboPayType As System.Windows.Forms.ComboBox
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents txtBNo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBNo1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFAX As System.Windows.Forms.TextBox
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents txtCustSName As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdSaveCust As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtInvNo As System.Windows.Forms.TextBox
    Friend WithEvents lblSInNo As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtSuppName As System.Windows.Forms.TextBox
    Friend WithEvents cmdCust As System.Windows.Forms.Button
    Friend WithEvents label999 As System.Windows.Forms.Label
    Friend WithEvents txtSINDate As System.Windows.Forms.TextBox
    Friend WithEvents cmdSaleDate As System.Windows.Forms.Button
    Friend WithEvents lblTotalAmt As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtSlipTypeDscp As System.Windows.Forms.TextBox
    Friend WithEvents cmdSlipType As System.Windows.Forms.Button
    Friend WithEvents txtPayType As System.Windows.Forms.TextBox
    Friend WithEvents cmdPayType As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblNoteNo As System.Windows.Forms.Label
    Friend WithEvents lblDueDate As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblRemarkQ As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblDueDateQ As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents lblNoteNoQ As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lblTotalAmtQ As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents lblInvNoQ As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents lblPayTypeQ As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblSlipTypeDscpQ As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblSinDateQ As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents lblSuppNameQ As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblSinNoQ As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cmdQuerySale As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtSinDateE As System.Windows.Forms.TextBox
    Friend WithEvents txtSinDateB As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdQueryCust As System.Windows.Forms.Button
    Friend WithEvents cmdNewCust As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSTK As System.Windows.Forms.Button
    Friend WithEvents cmdAddTax As System.Windows.Forms.Button
    Friend WithEvents cmdExportSale As System.Windows.Forms.Button
    Friend WithEvents cmdReceipt As System.Windows.Forms.Button
    Friend WithEvents plRecvO As System.Windows.Forms.Panel
    Friend WithEvents cmdAddRecvO As System.Windows.Forms.Button
    Friend WithEvents plRecvI As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDeleteRecvO As System.Windows.Forms.Button
    Friend WithEvents fgRecvO As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgRecvI As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDispPaidSale As System.Windows.Forms.CheckBox
    Friend WithEvents lblIouDate As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblIouNo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCustName As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents chkClearBill As System.Windows.Forms.CheckBox
    Friend WithEvents lblInvNo As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents lblIouAmt As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents lblSlipNo As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtRecvDate As System.Windows.Forms.TextBox
    Friend WithEvents cmdRecvDate As System.Windows.Forms.Button
    Friend WithEvents cboPayMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRecvAmt As System.Windows.Forms.TextBox
    Friend WithEvents plPayMode2 As System.Windows.Forms.Panel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtBankNo As System.Windows.Forms.TextBox
    Friend WithEvents txtBankRmk As System.Windows.Forms.TextBox
    Friend WithEvents plPayMode1 As System.Windows.Forms.Panel
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtNoteNo As System.Windows.Forms.TextBox
    Friend WithEvents txtNoteDate As System.Windows.Forms.TextBox
    Friend WithEvents cmdNoteDate As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents cmdQueryRecv As System.Windows.Forms.Button
    Friend WithEvents lblNotPaid As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdQueryB As System.Windows.Forms.Button
    Friend WithEvents cmdQueryA As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtRecvRemark As System.Windows.Forms.TextBox
    Friend WithEvents optRecvRemark2 As System.Windows.Forms.RadioButton
    Friend WithEvents optRecvRemark1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkPaid As System.Windows.Forms.CheckBox
    Friend WithEvents lblNRTotalAmt As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents lblIouTotalAmt As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtLoginPWD As System.Windows.Forms.TextBox
    Friend WithEvents tabResult As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblQueryDateE As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents lblQueryDateB As System.Windows.Forms.Label
    Friend WithEvents lblQueryTitle As System.Windows.Forms.Label
    Friend WithEvents fgQueryData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents txtQueryDateE As System.Windows.Forms.TextBox
    Friend WithEvents txtQueryDateB As System.Windows.Forms.TextBox
    Friend WithEvents cmdQueryC As System.Windows.Forms.Button
    Friend WithEvents cmdQueryD As System.Windows.Forms.Button
    Friend WithEvents lblSumTotal As System.Windows.Forms.Label
    Friend WithEvents cmdAddCust As System.Windows.Forms.Button
    Friend WithEvents cmdDelteCust As System.Windows.Forms.Button
    Friend WithEvents fgCust As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents grpRMTCust As System.Windows.Forms.GroupBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cboStoreType As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents cboStoreName As System.Windows.Forms.ComboBox
    Friend WithEvents lblClearDate As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents cmdOther As System.Windows.Forms.Button
    Friend WithEvents chkNextLoginPWD As System.Windows.Forms.CheckBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents cmdAddBySale_S As System.Windows.Forms.Button
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txtFindCust As System.Windows.Forms.TextBox
    Friend WithEvents cmdQueryE As System.Windows.Forms.Button
    Friend WithEvents optRecvRemark4 As System.Windows.Forms.RadioButton
    Friend WithEvents optRecvRemark3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdExportSIN As System.Windows.Forms.Button
    Friend WithEvents txtCustNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents chkNoCost As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoCostQ As System.Windows.Forms.CheckBox
    Friend WithEvents cmdQueryF As System.Windows.Forms.Button
    Friend WithEvents cmdQueryG As System.Windows.Forms.Button
    Friend WithEvents cmdQueryH As System.Windows.Forms.Button
    Friend WithEvents cmdNotPaid As System.Windows.Forms.Button
    Friend WithEvents cmdQueryI As System.Windows.Forms.Button
    Friend WithEvents cmdUpdateInvNo As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustNameP As System.Windows.Forms.TextBox
End Class
