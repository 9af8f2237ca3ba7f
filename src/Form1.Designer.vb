Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Label1 = New Label()
        PictureBox1 = New PictureBox()
        GridY = New TextBox()
        Label9 = New Label()
        GridX = New TextBox()
        Label8 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Map = New TextBox()
        Fname = New TextBox()
        Label5 = New Label()
        tb_nin = New TextBox()
        Label11 = New Label()
        tb_maxlayoutline = New TextBox()
        Label12 = New Label()
        tb_MaxNode = New TextBox()
        Label13 = New Label()
        tb_Maxbound = New TextBox()
        Label14 = New Label()
        tb_maxCounterline = New TextBox()
        Eenter = New Button()
        Label19 = New Label()
        tb_command1 = New TextBox()
        tb_command = New TextBox()
        Label20 = New Label()
        Label21 = New Label()
        tb_node = New TextBox()
        Label22 = New Label()
        tb_x = New TextBox()
        tb_y = New TextBox()
        Label23 = New Label()
        tb_z = New TextBox()
        Label24 = New Label()
        Label25 = New Label()
        tb_outboundN = New TextBox()
        Label26 = New Label()
        tb_innboundtotalN = New TextBox()
        Label27 = New Label()
        tb_innerNodeN = New TextBox()
        BoundaryNode = New Button()
        Innnode = New Button()
        Innpoint = New Button()
        NodeSave = New Button()
        Label2 = New Label()
        Label28 = New Label()
        Plot = New Button()
        Any = New Button()
        Label16 = New Label()
        Label17 = New Label()
        Folder = New TextBox()
        Label6 = New Label()
        Label18 = New Label()
        Label7 = New Label()
        tb_point = New TextBox()
        Node_plot = New Button()
        Label10 = New Label()
        tb_layoutline = New TextBox()
        Label15 = New Label()
        tb_cutoff = New TextBox()
        Label29 = New Label()
        tb_MaxPointN = New TextBox()
        Label30 = New Label()
        tb_MaxcounterN = New TextBox()
        Label31 = New Label()
        tb_totalN = New TextBox()
        Label32 = New Label()
        tb_Ny = New TextBox()
        Label33 = New Label()
        tb_Nx = New TextBox()
        Label34 = New Label()
        Bt_SurfaceOrBed = New Button()
        Button1 = New Button()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(661, 2)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(615, 16)
        Label1.TabIndex = 0
        Label1.Text = "適用於海岸環境數值分析用平面節點生成  王大明  2023/04/16  Ver.2.0 2023/07/12"
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Location = New Point(11, 21)
        PictureBox1.Margin = New Padding(4, 3, 4, 3)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(1500, 1000)
        PictureBox1.TabIndex = 1
        PictureBox1.TabStop = False
        ' 
        ' GridY
        ' 
        GridY.BackColor = SystemColors.Info
        GridY.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        GridY.Location = New Point(1797, 237)
        GridY.Margin = New Padding(2)
        GridY.Name = "GridY"
        GridY.Size = New Size(49, 27)
        GridY.TabIndex = 80
        GridY.Text = "免填"
        GridY.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.BackColor = SystemColors.Control
        Label9.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label9.ForeColor = Color.Black
        Label9.Location = New Point(1732, 237)
        Label9.Margin = New Padding(2, 0, 2, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(55, 16)
        Label9.TabIndex = 79
        Label9.Text = "NyGrid"
        ' 
        ' GridX
        ' 
        GridX.BackColor = SystemColors.Info
        GridX.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        GridX.Location = New Point(1797, 263)
        GridX.Margin = New Padding(2)
        GridX.Name = "GridX"
        GridX.Size = New Size(50, 27)
        GridX.TabIndex = 78
        GridX.Text = "免填"
        GridX.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.BackColor = SystemColors.Control
        Label8.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label8.ForeColor = Color.Black
        Label8.Location = New Point(1733, 266)
        Label8.Margin = New Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(55, 16)
        Label8.TabIndex = 77
        Label8.Text = "NxGrid"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(1586, 147)
        Label4.Margin = New Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(175, 16)
        Label4.TabIndex = 72
        Label4.Text = "儲存檔名(不含副檔名):"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(919, 32)
        Label3.Margin = New Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(0, 20)
        Label3.TabIndex = 71
        ' 
        ' Map
        ' 
        Map.BackColor = SystemColors.Info
        Map.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Map.Location = New Point(1527, 165)
        Map.Margin = New Padding(2)
        Map.Name = "Map"
        Map.Size = New Size(319, 27)
        Map.TabIndex = 70
        Map.Text = "八斗子離岸堤/八斗子"
        ' 
        ' Fname
        ' 
        Fname.BackColor = SystemColors.Info
        Fname.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Fname.Location = New Point(1525, 118)
        Fname.Margin = New Padding(2)
        Fname.Name = "Fname"
        Fname.Size = New Size(321, 27)
        Fname.TabIndex = 69
        Fname.Text = "八斗子離岸堤/八斗子離岸堤.jpg"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(1046, 32)
        Label5.Margin = New Padding(2, 0, 2, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(13, 20)
        Label5.TabIndex = 81
        Label5.Text = " "
        ' 
        ' tb_nin
        ' 
        tb_nin.BackColor = SystemColors.Info
        tb_nin.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_nin.Location = New Point(1798, 310)
        tb_nin.Margin = New Padding(2)
        tb_nin.Name = "tb_nin"
        tb_nin.Size = New Size(49, 27)
        tb_nin.TabIndex = 82
        tb_nin.Text = "免填"
        tb_nin.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label11.ForeColor = Color.Black
        Label11.Location = New Point(1549, 237)
        Label11.Margin = New Padding(2, 0, 2, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(87, 16)
        Label11.TabIndex = 85
        Label11.Text = "最多境界數"
        ' 
        ' tb_maxlayoutline
        ' 
        tb_maxlayoutline.BackColor = SystemColors.Info
        tb_maxlayoutline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_maxlayoutline.Location = New Point(1640, 234)
        tb_maxlayoutline.Margin = New Padding(2)
        tb_maxlayoutline.Name = "tb_maxlayoutline"
        tb_maxlayoutline.Size = New Size(55, 27)
        tb_maxlayoutline.TabIndex = 86
        tb_maxlayoutline.Text = "10"
        tb_maxlayoutline.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label12.ForeColor = Color.Black
        Label12.Location = New Point(1534, 353)
        Label12.Margin = New Padding(2, 0, 2, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(103, 16)
        Label12.TabIndex = 87
        Label12.Text = "最多內節點數"
        ' 
        ' tb_MaxNode
        ' 
        tb_MaxNode.BackColor = SystemColors.Info
        tb_MaxNode.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_MaxNode.Location = New Point(1644, 345)
        tb_MaxNode.Margin = New Padding(2)
        tb_MaxNode.Name = "tb_MaxNode"
        tb_MaxNode.Size = New Size(51, 27)
        tb_MaxNode.TabIndex = 88
        tb_MaxNode.Text = "10000"
        tb_MaxNode.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label13.ForeColor = Color.Black
        Label13.Location = New Point(1521, 295)
        Label13.Margin = New Padding(2, 0, 2, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(119, 16)
        Label13.TabIndex = 89
        Label13.Text = "最多各邊界節點"
        ' 
        ' tb_Maxbound
        ' 
        tb_Maxbound.BackColor = SystemColors.Info
        tb_Maxbound.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_Maxbound.Location = New Point(1644, 292)
        tb_Maxbound.Margin = New Padding(2)
        tb_Maxbound.Name = "tb_Maxbound"
        tb_Maxbound.Size = New Size(51, 27)
        tb_Maxbound.TabIndex = 90
        tb_Maxbound.Text = "2000"
        tb_Maxbound.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label14.ForeColor = Color.Black
        Label14.Location = New Point(1533, 269)
        Label14.Margin = New Padding(2, 0, 2, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(103, 16)
        Label14.TabIndex = 91
        Label14.Text = "最多等深線數"
        ' 
        ' tb_maxCounterline
        ' 
        tb_maxCounterline.BackColor = SystemColors.Info
        tb_maxCounterline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_maxCounterline.Location = New Point(1642, 263)
        tb_maxCounterline.Margin = New Padding(2)
        tb_maxCounterline.Name = "tb_maxCounterline"
        tb_maxCounterline.Size = New Size(53, 27)
        tb_maxCounterline.TabIndex = 92
        tb_maxCounterline.Text = "200"
        tb_maxCounterline.TextAlign = HorizontalAlignment.Center
        ' 
        ' Eenter
        ' 
        Eenter.BackColor = Color.Bisque
        Eenter.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Eenter.ForeColor = Color.Black
        Eenter.Location = New Point(1672, 21)
        Eenter.Margin = New Padding(2)
        Eenter.Name = "Eenter"
        Eenter.Size = New Size(70, 24)
        Eenter.TabIndex = 101
        Eenter.Text = "確 認"
        Eenter.UseVisualStyleBackColor = False
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label19.ForeColor = Color.Black
        Label19.Location = New Point(1523, 757)
        Label19.Margin = New Padding(2, 0, 2, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(71, 16)
        Label19.TabIndex = 102
        Label19.Text = "執行工作"
        ' 
        ' tb_command1
        ' 
        tb_command1.Font = New Font("標楷體", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        tb_command1.Location = New Point(1594, 747)
        tb_command1.Margin = New Padding(2)
        tb_command1.Name = "tb_command1"
        tb_command1.Size = New Size(250, 23)
        tb_command1.TabIndex = 103
        ' 
        ' tb_command
        ' 
        tb_command.Font = New Font("標楷體", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        tb_command.Location = New Point(1594, 720)
        tb_command.Margin = New Padding(2)
        tb_command.Name = "tb_command"
        tb_command.Size = New Size(250, 23)
        tb_command.TabIndex = 105
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label20.ForeColor = Color.Black
        Label20.Location = New Point(1523, 730)
        Label20.Margin = New Padding(2, 0, 2, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(71, 16)
        Label20.TabIndex = 104
        Label20.Text = "執行項目"
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label21.ForeColor = Color.Black
        Label21.Location = New Point(1518, 781)
        Label21.Margin = New Padding(2, 0, 2, 0)
        Label21.Name = "Label21"
        Label21.Size = New Size(71, 16)
        Label21.TabIndex = 106
        Label21.Text = "節點編號"
        ' 
        ' tb_node
        ' 
        tb_node.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_node.Location = New Point(1594, 778)
        tb_node.Margin = New Padding(2)
        tb_node.Name = "tb_node"
        tb_node.Size = New Size(62, 27)
        tb_node.TabIndex = 107
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label22.ForeColor = Color.Black
        Label22.Location = New Point(1531, 800)
        Label22.Margin = New Padding(2, 0, 2, 0)
        Label22.Name = "Label22"
        Label22.Size = New Size(55, 16)
        Label22.TabIndex = 108
        Label22.Text = "x 座標"
        ' 
        ' tb_x
        ' 
        tb_x.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_x.Location = New Point(1594, 796)
        tb_x.Margin = New Padding(2)
        tb_x.Name = "tb_x"
        tb_x.Size = New Size(62, 27)
        tb_x.TabIndex = 109
        ' 
        ' tb_y
        ' 
        tb_y.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_y.Location = New Point(1594, 815)
        tb_y.Margin = New Padding(2)
        tb_y.Name = "tb_y"
        tb_y.Size = New Size(62, 27)
        tb_y.TabIndex = 111
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label23.ForeColor = Color.Black
        Label23.Location = New Point(1531, 820)
        Label23.Margin = New Padding(2, 0, 2, 0)
        Label23.Name = "Label23"
        Label23.Size = New Size(55, 16)
        Label23.TabIndex = 110
        Label23.Text = "y 座標"
        ' 
        ' tb_z
        ' 
        tb_z.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_z.Location = New Point(1594, 836)
        tb_z.Margin = New Padding(2)
        tb_z.Name = "tb_z"
        tb_z.Size = New Size(62, 27)
        tb_z.TabIndex = 113
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label24.ForeColor = Color.Black
        Label24.Location = New Point(1546, 819)
        Label24.Margin = New Padding(2, 0, 2, 0)
        Label24.Name = "Label24"
        Label24.Size = New Size(39, 16)
        Label24.TabIndex = 112
        Label24.Text = "水深"
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label25.ForeColor = Color.Black
        Label25.Location = New Point(1667, 781)
        Label25.Margin = New Padding(2, 0, 2, 0)
        Label25.Name = "Label25"
        Label25.Size = New Size(119, 16)
        Label25.TabIndex = 114
        Label25.Text = "外部邊界節點數"
        ' 
        ' tb_outboundN
        ' 
        tb_outboundN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_outboundN.Location = New Point(1788, 778)
        tb_outboundN.Margin = New Padding(2)
        tb_outboundN.Name = "tb_outboundN"
        tb_outboundN.Size = New Size(46, 27)
        tb_outboundN.TabIndex = 115
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label26.ForeColor = Color.Black
        Label26.Location = New Point(1667, 799)
        Label26.Margin = New Padding(2, 0, 2, 0)
        Label26.Name = "Label26"
        Label26.Size = New Size(135, 16)
        Label26.TabIndex = 116
        Label26.Text = "內部邊界節點數："
        ' 
        ' tb_innboundtotalN
        ' 
        tb_innboundtotalN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_innboundtotalN.Location = New Point(1788, 798)
        tb_innboundtotalN.Margin = New Padding(2)
        tb_innboundtotalN.Name = "tb_innboundtotalN"
        tb_innboundtotalN.Size = New Size(46, 27)
        tb_innboundtotalN.TabIndex = 117
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label27.ForeColor = Color.Black
        Label27.Location = New Point(1667, 819)
        Label27.Margin = New Padding(2, 0, 2, 0)
        Label27.Name = "Label27"
        Label27.Size = New Size(87, 16)
        Label27.TabIndex = 118
        Label27.Text = "內部節點數"
        ' 
        ' tb_innerNodeN
        ' 
        tb_innerNodeN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_innerNodeN.Location = New Point(1788, 817)
        tb_innerNodeN.Margin = New Padding(2)
        tb_innerNodeN.Name = "tb_innerNodeN"
        tb_innerNodeN.Size = New Size(46, 27)
        tb_innerNodeN.TabIndex = 119
        ' 
        ' BoundaryNode
        ' 
        BoundaryNode.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        BoundaryNode.ForeColor = Color.OrangeRed
        BoundaryNode.Location = New Point(1608, 559)
        BoundaryNode.Margin = New Padding(2)
        BoundaryNode.Name = "BoundaryNode"
        BoundaryNode.Size = New Size(132, 28)
        BoundaryNode.TabIndex = 122
        BoundaryNode.Text = "1.內外邊界節點"
        BoundaryNode.TextAlign = ContentAlignment.MiddleLeft
        BoundaryNode.UseVisualStyleBackColor = True
        ' 
        ' Innnode
        ' 
        Innnode.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Innnode.ForeColor = Color.OrangeRed
        Innnode.Location = New Point(1608, 591)
        Innnode.Margin = New Padding(2)
        Innnode.Name = "Innnode"
        Innnode.Size = New Size(132, 28)
        Innnode.TabIndex = 124
        Innnode.Text = "2.內部網格點"
        Innnode.TextAlign = ContentAlignment.MiddleLeft
        Innnode.UseVisualStyleBackColor = True
        ' 
        ' Innpoint
        ' 
        Innpoint.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Innpoint.ForeColor = Color.Maroon
        Innpoint.Location = New Point(1610, 623)
        Innpoint.Margin = New Padding(2)
        Innpoint.Name = "Innpoint"
        Innpoint.Size = New Size(130, 29)
        Innpoint.TabIndex = 125
        Innpoint.Text = "3.內部加強點"
        Innpoint.TextAlign = ContentAlignment.MiddleLeft
        Innpoint.UseVisualStyleBackColor = True
        ' 
        ' NodeSave
        ' 
        NodeSave.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        NodeSave.ForeColor = Color.Blue
        NodeSave.Location = New Point(1608, 656)
        NodeSave.Margin = New Padding(2)
        NodeSave.Name = "NodeSave"
        NodeSave.Size = New Size(132, 28)
        NodeSave.TabIndex = 137
        NodeSave.Text = "4.節點存檔"
        NodeSave.TextAlign = ContentAlignment.MiddleLeft
        NodeSave.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(1587, 541)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(167, 16)
        Label2.TabIndex = 140
        Label2.Text = "4.邊界及內部節點設定"
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label28.ForeColor = Color.Maroon
        Label28.Location = New Point(1456, 911)
        Label28.Margin = New Padding(2, 0, 2, 0)
        Label28.Name = "Label28"
        Label28.Size = New Size(0, 16)
        Label28.TabIndex = 142
        Label28.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Plot
        ' 
        Plot.BackColor = Color.PeachPuff
        Plot.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Plot.ForeColor = Color.Black
        Plot.Location = New Point(1584, 501)
        Plot.Margin = New Padding(2)
        Plot.Name = "Plot"
        Plot.Size = New Size(120, 26)
        Plot.TabIndex = 201
        Plot.Text = "3.地形繪圖"
        Plot.UseVisualStyleBackColor = False
        ' 
        ' Any
        ' 
        Any.BackColor = Color.Turquoise
        Any.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Any.Location = New Point(1714, 501)
        Any.Margin = New Padding(2)
        Any.Name = "Any"
        Any.Size = New Size(120, 28)
        Any.TabIndex = 202
        Any.Text = "任意點水深"
        Any.UseVisualStyleBackColor = False
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label16.Location = New Point(1574, 100)
        Label16.Margin = New Padding(2, 0, 2, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(191, 16)
        Label16.TabIndex = 216
        Label16.Text = " 輸入海圖檔名及完整路徑"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label17.ForeColor = Color.Black
        Label17.Location = New Point(1527, 71)
        Label17.Margin = New Padding(2, 0, 2, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(71, 16)
        Label17.TabIndex = 217
        Label17.Text = "數據夾名"
        ' 
        ' Folder
        ' 
        Folder.BackColor = SystemColors.Info
        Folder.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Folder.Location = New Point(1608, 68)
        Folder.Margin = New Padding(2)
        Folder.Name = "Folder"
        Folder.Size = New Size(238, 27)
        Folder.TabIndex = 218
        Folder.Text = "八斗子離岸堤"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label6.ForeColor = Color.Black
        Label6.Location = New Point(1517, 25)
        Label6.Margin = New Padding(2, 0, 2, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(151, 16)
        Label6.TabIndex = 219
        Label6.Text = "1.輸入上列各項後按"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.BackColor = SystemColors.Control
        Label18.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label18.ForeColor = Color.Black
        Label18.Location = New Point(1708, 317)
        Label18.Margin = New Padding(2, 0, 2, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(87, 16)
        Label18.TabIndex = 221
        Label18.Text = "內部邊界數"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label7.ForeColor = Color.Black
        Label7.Location = New Point(1667, 838)
        Label7.Margin = New Padding(2, 0, 2, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(103, 16)
        Label7.TabIndex = 222
        Label7.Text = "內部加強點數"
        ' 
        ' tb_point
        ' 
        tb_point.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_point.Location = New Point(1788, 836)
        tb_point.Margin = New Padding(2)
        tb_point.Name = "tb_point"
        tb_point.Size = New Size(46, 27)
        tb_point.TabIndex = 223
        ' 
        ' Node_plot
        ' 
        Node_plot.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Node_plot.ForeColor = Color.ForestGreen
        Node_plot.Location = New Point(1608, 688)
        Node_plot.Margin = New Padding(2)
        Node_plot.Name = "Node_plot"
        Node_plot.Size = New Size(132, 28)
        Node_plot.TabIndex = 225
        Node_plot.Text = "5.節點繪製"
        Node_plot.TextAlign = ContentAlignment.MiddleLeft
        Node_plot.UseVisualStyleBackColor = True
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.BackColor = SystemColors.Control
        Label10.ForeColor = Color.Black
        Label10.Location = New Point(1724, 290)
        Label10.Name = "Label10"
        Label10.Size = New Size(71, 16)
        Label10.TabIndex = 226
        Label10.Text = "港形線數"
        ' 
        ' tb_layoutline
        ' 
        tb_layoutline.BackColor = SystemColors.Info
        tb_layoutline.Location = New Point(1797, 287)
        tb_layoutline.Name = "tb_layoutline"
        tb_layoutline.Size = New Size(50, 27)
        tb_layoutline.TabIndex = 227
        tb_layoutline.Text = "免填"
        tb_layoutline.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.ForeColor = Color.Black
        Label15.Location = New Point(1525, 201)
        Label15.Name = "Label15"
        Label15.Size = New Size(263, 16)
        Label15.TabIndex = 228
        Label15.Text = "去除係數0.3～0.8(間隔大時取小值)"
        ' 
        ' tb_cutoff
        ' 
        tb_cutoff.BackColor = Color.MistyRose
        tb_cutoff.Location = New Point(1794, 198)
        tb_cutoff.Name = "tb_cutoff"
        tb_cutoff.Size = New Size(52, 27)
        tb_cutoff.TabIndex = 229
        tb_cutoff.Text = "0.3"
        tb_cutoff.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.ForeColor = Color.Black
        Label29.Location = New Point(1534, 375)
        Label29.Name = "Label29"
        Label29.Size = New Size(103, 16)
        Label29.TabIndex = 230
        Label29.Text = "最多加強點數"
        ' 
        ' tb_MaxPointN
        ' 
        tb_MaxPointN.BackColor = SystemColors.Info
        tb_MaxPointN.Location = New Point(1644, 372)
        tb_MaxPointN.Name = "tb_MaxPointN"
        tb_MaxPointN.Size = New Size(51, 27)
        tb_MaxPointN.TabIndex = 231
        tb_MaxPointN.Text = "500"
        tb_MaxPointN.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.ForeColor = Color.Black
        Label30.Location = New Point(1522, 323)
        Label30.Name = "Label30"
        Label30.Size = New Size(119, 16)
        Label30.TabIndex = 232
        Label30.Text = "最多等深線節點"
        ' 
        ' tb_MaxcounterN
        ' 
        tb_MaxcounterN.BackColor = SystemColors.Info
        tb_MaxcounterN.Location = New Point(1644, 318)
        tb_MaxcounterN.Name = "tb_MaxcounterN"
        tb_MaxcounterN.Size = New Size(51, 27)
        tb_MaxcounterN.TabIndex = 233
        tb_MaxcounterN.Text = "300"
        tb_MaxcounterN.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.ForeColor = Color.Black
        Label31.Location = New Point(1518, 401)
        Label31.Name = "Label31"
        Label31.Size = New Size(119, 16)
        Label31.TabIndex = 234
        Label31.Text = "最多全部節點數"
        ' 
        ' tb_totalN
        ' 
        tb_totalN.BackColor = SystemColors.Info
        tb_totalN.Location = New Point(1644, 393)
        tb_totalN.Name = "tb_totalN"
        tb_totalN.Size = New Size(51, 27)
        tb_totalN.TabIndex = 235
        tb_totalN.Text = "30000"
        tb_totalN.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.ForeColor = Color.Black
        Label32.Location = New Point(1540, 458)
        Label32.Name = "Label32"
        Label32.Size = New Size(55, 16)
        Label32.TabIndex = 236
        Label32.Text = "平面Ny"
        ' 
        ' tb_Ny
        ' 
        tb_Ny.Location = New Point(1598, 452)
        tb_Ny.Name = "tb_Ny"
        tb_Ny.Size = New Size(49, 27)
        tb_Ny.TabIndex = 237
        tb_Ny.Text = "33"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.ForeColor = Color.Black
        Label33.Location = New Point(1660, 455)
        Label33.Name = "Label33"
        Label33.Size = New Size(55, 16)
        Label33.TabIndex = 238
        Label33.Text = "平面Nx"
        ' 
        ' tb_Nx
        ' 
        tb_Nx.BackColor = SystemColors.Info
        tb_Nx.Location = New Point(1720, 452)
        tb_Nx.Name = "tb_Nx"
        tb_Nx.Size = New Size(46, 27)
        tb_Nx.TabIndex = 239
        tb_Nx.Text = "免填"
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.ForeColor = Color.Black
        Label34.Location = New Point(1521, 423)
        Label34.Name = "Label34"
        Label34.Size = New Size(263, 16)
        Label34.TabIndex = 240
        Label34.Text = "2.決定水面或海底輸入上列平面Ny按"
        ' 
        ' Bt_SurfaceOrBed
        ' 
        Bt_SurfaceOrBed.BackColor = Color.MistyRose
        Bt_SurfaceOrBed.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Bt_SurfaceOrBed.ForeColor = Color.Black
        Bt_SurfaceOrBed.Location = New Point(1788, 420)
        Bt_SurfaceOrBed.Name = "Bt_SurfaceOrBed"
        Bt_SurfaceOrBed.Size = New Size(59, 22)
        Bt_SurfaceOrBed.TabIndex = 241
        Bt_SurfaceOrBed.Text = "選定"
        Bt_SurfaceOrBed.UseVisualStyleBackColor = False
        ' 
        ' Button1
        ' 
        Button1.BackColor = Color.MistyRose
        Button1.ForeColor = Color.Black
        Button1.Location = New Point(1660, 867)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 30)
        Button1.TabIndex = 242
        Button1.Text = "結  束"
        Button1.UseVisualStyleBackColor = False
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1861, 1051)
        Controls.Add(Button1)
        Controls.Add(Bt_SurfaceOrBed)
        Controls.Add(Label34)
        Controls.Add(tb_Nx)
        Controls.Add(Label33)
        Controls.Add(tb_Ny)
        Controls.Add(Label32)
        Controls.Add(tb_totalN)
        Controls.Add(Label31)
        Controls.Add(tb_MaxcounterN)
        Controls.Add(Label30)
        Controls.Add(tb_MaxPointN)
        Controls.Add(Label29)
        Controls.Add(tb_cutoff)
        Controls.Add(Label15)
        Controls.Add(tb_layoutline)
        Controls.Add(Label10)
        Controls.Add(Node_plot)
        Controls.Add(tb_point)
        Controls.Add(Label7)
        Controls.Add(Label18)
        Controls.Add(Label6)
        Controls.Add(Folder)
        Controls.Add(Label17)
        Controls.Add(Label16)
        Controls.Add(Any)
        Controls.Add(Plot)
        Controls.Add(Label28)
        Controls.Add(Label2)
        Controls.Add(NodeSave)
        Controls.Add(Innpoint)
        Controls.Add(Innnode)
        Controls.Add(BoundaryNode)
        Controls.Add(tb_innerNodeN)
        Controls.Add(Label27)
        Controls.Add(tb_innboundtotalN)
        Controls.Add(Label26)
        Controls.Add(tb_outboundN)
        Controls.Add(Label25)
        Controls.Add(tb_z)
        Controls.Add(Label24)
        Controls.Add(tb_y)
        Controls.Add(Label23)
        Controls.Add(tb_x)
        Controls.Add(Label22)
        Controls.Add(tb_node)
        Controls.Add(Label21)
        Controls.Add(tb_command)
        Controls.Add(Label20)
        Controls.Add(tb_command1)
        Controls.Add(Label19)
        Controls.Add(Eenter)
        Controls.Add(tb_maxCounterline)
        Controls.Add(Label14)
        Controls.Add(tb_Maxbound)
        Controls.Add(Label13)
        Controls.Add(tb_MaxNode)
        Controls.Add(Label12)
        Controls.Add(tb_maxlayoutline)
        Controls.Add(Label11)
        Controls.Add(tb_nin)
        Controls.Add(Label5)
        Controls.Add(GridY)
        Controls.Add(Label9)
        Controls.Add(GridX)
        Controls.Add(Label8)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Map)
        Controls.Add(Fname)
        Controls.Add(PictureBox1)
        Controls.Add(Label1)
        Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        ForeColor = Color.Sienna
        Margin = New Padding(4, 3, 4, 3)
        Name = "Form1"
        Text = "Form1"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
