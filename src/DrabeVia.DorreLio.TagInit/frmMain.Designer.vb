<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblJobNbr = New System.Windows.Forms.Label()
        Me.colJobNbr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStyle = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStyleDesc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColorCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColorDesc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHeight = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWidth = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_Id = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAssembly = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComponent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colQty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCabinet = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCabinetHeight = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCabinetWidth = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ComponentsMstrBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtJobNbr = New System.Windows.Forms.TextBox()
        Me.btnGetComponents = New System.Windows.Forms.Button()
        Me.gvTags = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEncodingDone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.lblBarCodeStatus = New System.Windows.Forms.Label()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBarcode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.picDorreLio = New System.Windows.Forms.PictureBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnReVerify = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.tmrClearMsg = New System.Windows.Forms.Timer(Me.components)
        Me.btnReadTag = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.lblRFIDState = New System.Windows.Forms.Label()
        Me.lblRFIDConnectStatus = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tmrFlash = New System.Windows.Forms.Timer(Me.components)
        Me.lblCoreStatus = New System.Windows.Forms.Label()
        Me.btnMenu = New System.Windows.Forms.Button()
        CType(Me.ComponentsMstrBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMenu.SuspendLayout()
        CType(Me.picDorreLio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblJobNbr
        '
        Me.lblJobNbr.AutoSize = True
        Me.lblJobNbr.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobNbr.Location = New System.Drawing.Point(60, 118)
        Me.lblJobNbr.Name = "lblJobNbr"
        Me.lblJobNbr.Size = New System.Drawing.Size(61, 24)
        Me.lblJobNbr.TabIndex = 120
        Me.lblJobNbr.Text = "JobOrder"
        '
        'colJobNbr
        '
        Me.colJobNbr.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colJobNbr.AppearanceCell.Options.UseFont = True
        Me.colJobNbr.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colJobNbr.AppearanceHeader.Options.UseFont = True
        Me.colJobNbr.Caption = "Job Order"
        Me.colJobNbr.FieldName = "JobNbr"
        Me.colJobNbr.Name = "colJobNbr"
        Me.colJobNbr.Visible = True
        Me.colJobNbr.VisibleIndex = 0
        Me.colJobNbr.Width = 123
        '
        'colStyle
        '
        Me.colStyle.FieldName = "Style"
        Me.colStyle.Name = "colStyle"
        '
        'colStyleDesc
        '
        Me.colStyleDesc.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colStyleDesc.AppearanceCell.Options.UseFont = True
        Me.colStyleDesc.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colStyleDesc.AppearanceHeader.Options.UseFont = True
        Me.colStyleDesc.Caption = "Style"
        Me.colStyleDesc.FieldName = "StyleDesc"
        Me.colStyleDesc.Name = "colStyleDesc"
        Me.colStyleDesc.Visible = True
        Me.colStyleDesc.VisibleIndex = 1
        Me.colStyleDesc.Width = 121
        '
        'colColorCode
        '
        Me.colColorCode.FieldName = "ColorCode"
        Me.colColorCode.Name = "colColorCode"
        '
        'colColorDesc
        '
        Me.colColorDesc.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colColorDesc.AppearanceCell.Options.UseFont = True
        Me.colColorDesc.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colColorDesc.AppearanceHeader.Options.UseFont = True
        Me.colColorDesc.Caption = "Color"
        Me.colColorDesc.FieldName = "ColorDesc"
        Me.colColorDesc.Name = "colColorDesc"
        Me.colColorDesc.Visible = True
        Me.colColorDesc.VisibleIndex = 2
        Me.colColorDesc.Width = 110
        '
        'colHeight
        '
        Me.colHeight.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colHeight.AppearanceCell.Options.UseFont = True
        Me.colHeight.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colHeight.AppearanceHeader.Options.UseFont = True
        Me.colHeight.Caption = "Height"
        Me.colHeight.FieldName = "Height"
        Me.colHeight.Name = "colHeight"
        Me.colHeight.Visible = True
        Me.colHeight.VisibleIndex = 3
        '
        'colWidth
        '
        Me.colWidth.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colWidth.AppearanceCell.Options.UseFont = True
        Me.colWidth.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colWidth.AppearanceHeader.Options.UseFont = True
        Me.colWidth.Caption = "Width"
        Me.colWidth.FieldName = "Width"
        Me.colWidth.Name = "colWidth"
        Me.colWidth.Visible = True
        Me.colWidth.VisibleIndex = 4
        '
        'col_Id
        '
        Me.col_Id.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.col_Id.AppearanceCell.Options.UseFont = True
        Me.col_Id.FieldName = "_Id"
        Me.col_Id.Name = "col_Id"
        '
        'colAssembly
        '
        Me.colAssembly.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colAssembly.AppearanceCell.Options.UseFont = True
        Me.colAssembly.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colAssembly.AppearanceHeader.Options.UseFont = True
        Me.colAssembly.Caption = "Assembly"
        Me.colAssembly.FieldName = "_Assembly"
        Me.colAssembly.Name = "colAssembly"
        Me.colAssembly.Visible = True
        Me.colAssembly.VisibleIndex = 5
        Me.colAssembly.Width = 89
        '
        'colComponent
        '
        Me.colComponent.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colComponent.AppearanceCell.Options.UseFont = True
        Me.colComponent.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colComponent.AppearanceHeader.Options.UseFont = True
        Me.colComponent.Caption = "Component"
        Me.colComponent.FieldName = "Component"
        Me.colComponent.Name = "colComponent"
        Me.colComponent.Visible = True
        Me.colComponent.VisibleIndex = 6
        Me.colComponent.Width = 107
        '
        'colQty
        '
        Me.colQty.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colQty.AppearanceCell.Options.UseFont = True
        Me.colQty.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colQty.AppearanceHeader.Options.UseFont = True
        Me.colQty.Caption = "Qty"
        Me.colQty.FieldName = "Qty"
        Me.colQty.Name = "colQty"
        Me.colQty.Width = 59
        '
        'colCabinet
        '
        Me.colCabinet.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colCabinet.AppearanceCell.Options.UseFont = True
        Me.colCabinet.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colCabinet.AppearanceHeader.Options.UseFont = True
        Me.colCabinet.Caption = "Cabinet"
        Me.colCabinet.FieldName = "Cabinet"
        Me.colCabinet.Name = "colCabinet"
        '
        'colCabinetHeight
        '
        Me.colCabinetHeight.FieldName = "CabinetHeight"
        Me.colCabinetHeight.Name = "colCabinetHeight"
        '
        'colCabinetWidth
        '
        Me.colCabinetWidth.FieldName = "CabinetWidth"
        Me.colCabinetWidth.Name = "colCabinetWidth"
        '
        'colType
        '
        Me.colType.AppearanceCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colType.AppearanceCell.Options.UseFont = True
        Me.colType.AppearanceHeader.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.colType.AppearanceHeader.Options.UseFont = True
        Me.colType.Caption = "Type"
        Me.colType.FieldName = "Type"
        Me.colType.Name = "colType"
        Me.colType.Visible = True
        Me.colType.VisibleIndex = 7
        Me.colType.Width = 87
        '
        'ComponentsMstrBindingSource
        '
        Me.ComponentsMstrBindingSource.DataMember = "ComponentsMstr"
        Me.ComponentsMstrBindingSource.Filter = ""
        '
        'txtJobNbr
        '
        Me.txtJobNbr.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJobNbr.Location = New System.Drawing.Point(127, 111)
        Me.txtJobNbr.Name = "txtJobNbr"
        Me.txtJobNbr.Size = New System.Drawing.Size(244, 35)
        Me.txtJobNbr.TabIndex = 119
        '
        'btnGetComponents
        '
        Me.btnGetComponents.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnGetComponents.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetComponents.Location = New System.Drawing.Point(397, 98)
        Me.btnGetComponents.Name = "btnGetComponents"
        Me.btnGetComponents.Size = New System.Drawing.Size(123, 65)
        Me.btnGetComponents.TabIndex = 121
        Me.btnGetComponents.Text = "Get Components"
        Me.btnGetComponents.UseVisualStyleBackColor = False
        '
        'gvTags
        '
        Me.gvTags.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.col_Id, Me.colJobNbr, Me.colStyle, Me.colStyleDesc, Me.colColorCode, Me.colColorDesc, Me.colHeight, Me.colWidth, Me.colAssembly, Me.colComponent, Me.colQty, Me.colCabinet, Me.colCabinetHeight, Me.colCabinetWidth, Me.colType, Me.colEncodingDone})
        Me.gvTags.GridControl = Me.GridControl1
        Me.gvTags.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvTags.Name = "gvTags"
        Me.gvTags.OptionsBehavior.Editable = False
        Me.gvTags.OptionsFind.AlwaysVisible = True
        Me.gvTags.OptionsFind.FindPanelLocation = DevExpress.XtraGrid.Views.Grid.GridFindPanelLocation.GroupPanel
        Me.gvTags.OptionsMenu.EnableFooterMenu = False
        Me.gvTags.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvTags.OptionsView.ColumnAutoWidth = False
        Me.gvTags.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvTags.OptionsView.ShowGroupPanel = False
        Me.gvTags.RowHeight = 30
        '
        'colEncodingDone
        '
        Me.colEncodingDone.Caption = "Done"
        Me.colEncodingDone.FieldName = "col_RowDone"
        Me.colEncodingDone.Name = "colEncodingDone"
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(14, 169)
        Me.GridControl1.MainView = Me.gvTags
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(928, 420)
        Me.GridControl1.TabIndex = 118
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTags})
        '
        'lblBarCodeStatus
        '
        Me.lblBarCodeStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBarCodeStatus.BackColor = System.Drawing.Color.Red
        Me.lblBarCodeStatus.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarCodeStatus.Location = New System.Drawing.Point(479, 696)
        Me.lblBarCodeStatus.Name = "lblBarCodeStatus"
        Me.lblBarCodeStatus.Size = New System.Drawing.Size(117, 50)
        Me.lblBarCodeStatus.TabIndex = 117
        Me.lblBarCodeStatus.Tag = "Ready To Scan Barcodes - {0}"
        Me.lblBarCodeStatus.Text = "Disconnected"
        Me.lblBarCodeStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBarCodeStatus.Visible = False
        '
        'lblStationName
        '
        Me.lblStationName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStationName.Font = New System.Drawing.Font("Arial", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationName.Location = New System.Drawing.Point(212, 13)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.Size = New System.Drawing.Size(543, 55)
        Me.lblStationName.TabIndex = 116
        Me.lblStationName.Text = "Label1"
        Me.lblStationName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmsMenu
        '
        Me.cmsMenu.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuSep1, Me.mnuBarcode, Me.mnuSep2, Me.mnuExit})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(256, 118)
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(255, 34)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(252, 6)
        '
        'mnuBarcode
        '
        Me.mnuBarcode.Name = "mnuBarcode"
        Me.mnuBarcode.Size = New System.Drawing.Size(255, 34)
        Me.mnuBarcode.Text = "Set Barcode"
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        Me.mnuSep2.Size = New System.Drawing.Size(252, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(255, 34)
        Me.mnuExit.Text = "Exit"
        '
        'picDorreLio
        '
        Me.picDorreLio.BackColor = System.Drawing.SystemColors.ControlText
        Me.picDorreLio.Image = Global.DrabeVia.DorreLio.TagInit.My.Resources.Resources.LORVOTOR_Logo_White_Horz
        Me.picDorreLio.Location = New System.Drawing.Point(1, 5)
        Me.picDorreLio.Name = "picDorreLio"
        Me.picDorreLio.Size = New System.Drawing.Size(205, 89)
        Me.picDorreLio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDorreLio.TabIndex = 115
        Me.picDorreLio.TabStop = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnClear.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(768, 98)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(115, 65)
        Me.btnClear.TabIndex = 114
        Me.btnClear.Text = "Clear List"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnReVerify
        '
        Me.btnReVerify.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnReVerify.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReVerify.Location = New System.Drawing.Point(647, 98)
        Me.btnReVerify.Name = "btnReVerify"
        Me.btnReVerify.Size = New System.Drawing.Size(115, 65)
        Me.btnReVerify.TabIndex = 113
        Me.btnReVerify.Text = "Reverify Cabinet"
        Me.btnReVerify.UseVisualStyleBackColor = False
        Me.btnReVerify.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(34, 606)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(892, 64)
        Me.lblMessage.TabIndex = 112
        Me.lblMessage.Text = "Label2"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrClearMsg
        '
        Me.tmrClearMsg.Interval = 7000
        '
        'btnReadTag
        '
        Me.btnReadTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReadTag.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadTag.Location = New System.Drawing.Point(657, 681)
        Me.btnReadTag.Name = "btnReadTag"
        Me.btnReadTag.Size = New System.Drawing.Size(115, 65)
        Me.btnReadTag.TabIndex = 111
        Me.btnReadTag.Text = "Read Tag"
        Me.btnReadTag.UseVisualStyleBackColor = True
        Me.btnReadTag.Visible = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnWrite.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(526, 98)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(115, 65)
        Me.btnWrite.TabIndex = 110
        Me.btnWrite.Text = "Write Cabinet"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'lblRFIDState
        '
        Me.lblRFIDState.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRFIDState.BackColor = System.Drawing.Color.Red
        Me.lblRFIDState.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRFIDState.Location = New System.Drawing.Point(315, 696)
        Me.lblRFIDState.Name = "lblRFIDState"
        Me.lblRFIDState.Size = New System.Drawing.Size(158, 50)
        Me.lblRFIDState.TabIndex = 107
        Me.lblRFIDState.Tag = "RFID Reader - {0}"
        Me.lblRFIDState.Text = "Disconnected"
        Me.lblRFIDState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRFIDConnectStatus
        '
        Me.lblRFIDConnectStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRFIDConnectStatus.BackColor = System.Drawing.Color.Red
        Me.lblRFIDConnectStatus.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRFIDConnectStatus.Location = New System.Drawing.Point(151, 696)
        Me.lblRFIDConnectStatus.Name = "lblRFIDConnectStatus"
        Me.lblRFIDConnectStatus.Size = New System.Drawing.Size(158, 50)
        Me.lblRFIDConnectStatus.TabIndex = 106
        Me.lblRFIDConnectStatus.Tag = "RFID Reader - {0}"
        Me.lblRFIDConnectStatus.Text = "Disconnected"
        Me.lblRFIDConnectStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.DrabeVia.DorreLio.TagInit.My.Resources.Resources.Apex_Logo_11_30_17_cmyk_MASTER
        Me.PictureBox2.Location = New System.Drawing.Point(761, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(205, 89)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 105
        Me.PictureBox2.TabStop = False
        '
        'tmrFlash
        '
        Me.tmrFlash.Interval = 500
        '
        'lblCoreStatus
        '
        Me.lblCoreStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCoreStatus.BackColor = System.Drawing.Color.Red
        Me.lblCoreStatus.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoreStatus.Location = New System.Drawing.Point(7, 696)
        Me.lblCoreStatus.Name = "lblCoreStatus"
        Me.lblCoreStatus.Size = New System.Drawing.Size(138, 50)
        Me.lblCoreStatus.TabIndex = 108
        Me.lblCoreStatus.Tag = "Core Services - {0}"
        Me.lblCoreStatus.Text = "Disconnected"
        Me.lblCoreStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenu.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.Location = New System.Drawing.Point(778, 681)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnMenu.Size = New System.Drawing.Size(164, 73)
        Me.btnMenu.TabIndex = 122
        Me.btnMenu.Text = "   Menu"
        Me.btnMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 771)
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.lblJobNbr)
        Me.Controls.Add(Me.txtJobNbr)
        Me.Controls.Add(Me.btnGetComponents)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.lblBarCodeStatus)
        Me.Controls.Add(Me.lblStationName)
        Me.Controls.Add(Me.picDorreLio)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnReVerify)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnReadTag)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.lblRFIDState)
        Me.Controls.Add(Me.lblRFIDConnectStatus)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblCoreStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "DrabeVia -Microcanvas- TagInit"
        CType(Me.ComponentsMstrBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMenu.ResumeLayout(False)
        CType(Me.picDorreLio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblJobNbr As System.Windows.Forms.Label
    Friend WithEvents colJobNbr As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStyle As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStyleDesc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColorCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColorDesc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHeight As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colWidth As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_Id As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAssembly As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComponent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colQty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCabinet As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCabinetHeight As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCabinetWidth As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ComponentsMstrBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents txtJobNbr As System.Windows.Forms.TextBox
    Friend WithEvents btnGetComponents As System.Windows.Forms.Button
    Friend WithEvents gvTags As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents lblBarCodeStatus As System.Windows.Forms.Label
    Friend WithEvents lblStationName As System.Windows.Forms.Label
    Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picDorreLio As System.Windows.Forms.PictureBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnReVerify As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents tmrClearMsg As System.Windows.Forms.Timer
    Friend WithEvents btnReadTag As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents lblRFIDState As System.Windows.Forms.Label
    Friend WithEvents lblRFIDConnectStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tmrFlash As System.Windows.Forms.Timer
    Friend WithEvents lblCoreStatus As System.Windows.Forms.Label
    Friend WithEvents btnMenu As System.Windows.Forms.Button
    Friend WithEvents colEncodingDone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mnuBarcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator

End Class
