''' <summary>
''' Monthly stock-difference report filled in unbound mode. DataInitialize sets the layout and
''' declares the fields, FetchData copies one gdtbMain row per call, and the Format events add
''' bookmarks and alternate shading.
''' </summary>
Public Class RptMT0710A_Out
    Inherits DataDynamics.ActiveReports.ActiveReport


    '~~~~~~~~~~~~~~~~~~~~~
    '   宣言セクション
    '~~~~~~~~~~~~~~~~~~~~~
    Dim mintI As Integer = 0 'Fetch Event制御用

    ''' <summary>
    ''' Shading counter for Detail_Format. It is reset to 0 in DataInitialize and in GrpFSUB_Format.
    ''' </summary>
    Dim i As Integer = 1 'Detail Format Event制御用
    Private mintGyo As Integer 'データセットのカウント
    Private mintDataMax As Integer
    ''' <summary>
    ''' Read once, when the instance is created and before the constructor body runs. gdtbMain must
    ''' already hold every row at that point. Rows added later are never fetched, and the progress
    ''' total set in DataInitialize also uses this count.
    ''' </summary>
    Private mintDetailMax As Integer = gdtbMain.Rows.Count
    Private mintMaxPage As Integer '作成し得る最高頁数(toolStripTextBoxでのインプットの制限に使う)
    Private mintPage As Integer '現在処理している頁数
    Private mbln1LinePrint As Boolean
    Private mintSeq As Integer
    Private mintTenpo As Integer
    Private mintInitFlag As Integer

    Dim Row_M As DataRow
    Private mintTana As Integer


#Region " ActiveReports で自動的に生成されたコード "

    'Me.Document を引数を指定せずに初期化しないでください。
    Public Sub New()
        ' VB runs the base ActiveReport constructor first and then the field initializers. That
        ' means gdtbMain.Rows.Count is read into mintDetailMax at this point, after the base
        ' report exists and before InitializeReport loads the layout. The table therefore has to
        ' be filled before New is called, not merely before the report is run.
        MyBase.New()

        '       InitializeReport を呼び出す必要があります。
        InitializeReport()
        mintGyo = 0

    End Sub

    'フォームが、Windows フォーム デザイナで変更を行う場合、
    'この手続きを変更しないでください。
    'コード エディタを使用して、この手続きを変更してください。
    Public Sub InitializeReport()
        ' The resource name must match the embedded .rpx layout. Every cast below picks a control
        ' by its position within its section. Reordering controls in the layout shifts these
        ' indices, and the cast then either throws InvalidCastException or assigns the wrong
        ' control to a member.
        Me.LoadLayout(Me.GetType(), "MT0710A.RptMT0710A_Out.rpx")
        ' Sections are looked up by name, unlike the controls below. Reordering sections in the
        ' layout does not affect these seven lines, but renaming one in the .rpx does. Each
        ' section is cast to the exact kind declared for its field, so a section whose kind
        ' changes in the layout fails the cast here.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHSUB = CType(Me.Sections("GrpHSUB"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFSUB = CType(Me.Sections("GrpFSUB"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' The page header supplies indices 0 to 11. DataInitialize later moves Label6 and hides
        ' txtPage and Label5 in the all-shop case, so those must stay the controls at indices 11,
        ' 8 and 10. Otherwise a different header control would be moved or hidden.
        Me.Label1 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtSEQ = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtPGMID = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtHead = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' The shop group header holds 67 controls, indices 0 to 66. Index order differs from name
        ' order in places: lbl4Kara (27) comes before lbl3Kara (28), and lbl4From (34) comes
        ' before lbl3To (35). A control added to this section in the layout has to be appended at
        ' the end, or every later index in this block shifts.
        Me.lblH3 = CType(Me.GrpHTENPO.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHTENPO.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.GrpHTENPO.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GrpHTENPO.Controls(3), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHTENPO.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblTENPOCD = CType(Me.GrpHTENPO.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = CType(Me.GrpHTENPO.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHTENPO.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.GrpHTENPO.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHTENPO.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHTENPO.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.GrpHTENPO.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHTENPO.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHTENPO.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHTENPO.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHTENPO.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHTENPO.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHTENPO.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHTENPO.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GrpHTENPO.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHTENPO.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHTENPO.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHTENPO.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHTENPO.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHTENPO.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHTENPO.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHTENPO.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHTENPO.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHTENPO.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHTENPO.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHTENPO.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHTENPO.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHTENPO.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHTENPO.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHTENPO.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHTENPO.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHTENPO.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHTENPO.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHTENPO.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHTENPO.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHTENPO.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHTENPO.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHTENPO.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHTENPO.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHTENPO.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHTENPO.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHTENPO.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHTENPO.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHTENPO.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHTENPO.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHTENPO.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHTENPO.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHTENPO.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHTENPO.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHTENPO.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHTENPO.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHTENPO.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHTENPO.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHTENPO.Controls(58), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHTENPO.Controls(59), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GrpHTENPO.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHTENPO.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.GrpHTENPO.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHTENPO.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHTENPO.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHTENPO.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHTENPO.Controls(66), DataDynamics.ActiveReports.Label)
        ' Detail supplies indices 0 to 22. Detail_Format reads the Text of lblTENPO, lblTANA,
        ' lblJAN, lblSYOHNNM, lblBUMON and lblMAKER from this band. It also reads lblTENPONM,
        ' which sits in the shop header at index 6, not here. Swapping any of these controls
        ' changes the bookmark paths as well as the printed columns.
        Me.lblJAN = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSYOHNNM = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblUKIN = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblDKIN = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblZEN_TANA_KOSU = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE_KOSU = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblFURI_KOSU = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblURI_KOSU = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblTYO_KOSU = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblTANA_KOSU = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblSAI_KOSU = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblSAI_DKEI = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblBUMON = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblMAKER = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblITAK = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblTANA = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblKISETUNM = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblSIZENM = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblCOLONM = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblHINBANNM = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblEOSCD = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        ' The sub-group footer has indices 0 to 10. GrpHSUB_Format writes its number label and
        ' DataInitialize writes its caption label. txtSAI_DKEI_A, at index 2, is hidden together
        ' with the cost columns.
        Me.lblSUB_TOTAL_NUMBER = CType(Me.GrpFSUB.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSUB_TOTAL = CType(Me.GrpFSUB.Controls(1), DataDynamics.ActiveReports.Label)
        Me.txtSAI_DKEI_A = CType(Me.GrpFSUB.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.TextBox14 = CType(Me.GrpFSUB.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox13 = CType(Me.GrpFSUB.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox12 = CType(Me.GrpFSUB.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox11 = CType(Me.GrpFSUB.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.TextBox8 = CType(Me.GrpFSUB.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.TextBox7 = CType(Me.GrpFSUB.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.GrpFSUB.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFSUB.Controls(10), DataDynamics.ActiveReports.Line)
        ' The shop footer has indices 0 to 9. lblte is cast to TextBox, not Label, so the control
        ' at index 3 has to remain a TextBox whatever its prefix suggests. txtSAI_DKEI_T at index
        ' 0 is hidden with the cost columns.
        Me.txtSAI_DKEI_T = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox9 = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblte = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox6 = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox5 = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.GrpFTENPO.Controls(9), DataDynamics.ActiveReports.Line)
    End Sub

    ''' <summary>
    ''' Sections are WithEvents fields, so the Handles clauses for Detail.Format, GrpFSUB.Format and
    ''' GrpHSUB.Format attach when InitializeReport assigns these fields. The Nothing initializers
    ''' run before that, so no section handler is attached until InitializeReport has run. Assigning
    ''' a different section object to one of these fields moves its handler to the new object.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHSUB As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFSUB As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    ''' <summary>
    ''' Control fields are plain fields, not WithEvents, so no event of theirs is handled in this
    ''' class. They are used only to read and set text, position, width and visibility.
    ''' </summary>
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblJAN As DataDynamics.ActiveReports.Label
    Private lblSYOHNNM As DataDynamics.ActiveReports.Label
    Private lblUKIN As DataDynamics.ActiveReports.Label
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblDKIN As DataDynamics.ActiveReports.Label
    Private lblZEN_TANA_KOSU As DataDynamics.ActiveReports.Label
    Private lblSIIRE_KOSU As DataDynamics.ActiveReports.Label
    Private lblFURI_KOSU As DataDynamics.ActiveReports.Label
    Private lblURI_KOSU As DataDynamics.ActiveReports.Label
    Private lblTYO_KOSU As DataDynamics.ActiveReports.Label
    Private lblTANA_KOSU As DataDynamics.ActiveReports.Label
    Private lblSAI_KOSU As DataDynamics.ActiveReports.Label
    Private lblSAI_DKEI As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblMAKER As DataDynamics.ActiveReports.Label
    Private lblITAK As DataDynamics.ActiveReports.Label
    Private lblTANA As DataDynamics.ActiveReports.Label
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblKISETUNM As DataDynamics.ActiveReports.Label
    Private lblSIZENM As DataDynamics.ActiveReports.Label
    Private lblCOLONM As DataDynamics.ActiveReports.Label
    Private lblHINBANNM As DataDynamics.ActiveReports.Label
    Private lblEOSCD As DataDynamics.ActiveReports.Label
    Private lblSUB_TOTAL_NUMBER As DataDynamics.ActiveReports.Label
    Private lblSUB_TOTAL As DataDynamics.ActiveReports.Label
    Private txtSAI_DKEI_A As DataDynamics.ActiveReports.TextBox
    Private TextBox14 As DataDynamics.ActiveReports.TextBox
    Private TextBox13 As DataDynamics.ActiveReports.TextBox
    Private TextBox12 As DataDynamics.ActiveReports.TextBox
    Private TextBox11 As DataDynamics.ActiveReports.TextBox
    Private TextBox8 As DataDynamics.ActiveReports.TextBox
    Private TextBox7 As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtSAI_DKEI_T As DataDynamics.ActiveReports.TextBox
    Private TextBox9 As DataDynamics.ActiveReports.TextBox
    Private Label2 As DataDynamics.ActiveReports.Label
    Private lblte As DataDynamics.ActiveReports.TextBox
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line
#End Region

    '****************************************************************************
    '*　処理概要：帳票起動時イベント
    '*　補足説明：
    '****************************************************************************
    Private Sub RptMT0710A_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        '全店舗選択の場合
        If gintIniTotalPage = 1 Then
            ' With all shops selected the page number is hidden, and the total-page box runs over
            ' the whole report instead of resetting. Label6 is moved to fill the gap.
            Me.Label6.Left = 9.66
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            ' Both controls are hidden rather than removed, so their space in the header stays.
            ' Moving Label6 is the only position change made for the all-shop case.
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        '売上専門会社:False
        If gintIniSenmon = False Then
            ' Without the four product-detail columns the name column takes their space: 2.756
            ' wide here against 1.7 when they show.
            Me.lblSYOHNNM.Width = 2.756
            ' The comparison with False holds when gintIniSenmon is 0. FetchData fills these four
            ' detail fields only when the value is exactly 1.
            Me.lblHINBANNM.Visible = False
            Me.lblCOLONM.Visible = False
            Me.lblSIZENM.Visible = False
            Me.lblKISETUNM.Visible = False
            ' lblH16 to lblH19 are the captions of the four product-detail columns. Each caption
            ' is hidden or shown in the same branch as its detail cell, so the header and the
            ' column change together.
            Me.lblH16.Visible = False
            Me.lblH17.Visible = False
            Me.lblH18.Visible = False
            Me.lblH19.Visible = False
            ' With the EOS column shown, the name header and name cell move right by 0.787 (1.614
            ' minus 0.827) to make room for it.
            If gintEOSCD = 1 Then
                ' gintEOSCD is examined only in this branch. When the product-detail columns show,
                ' the Else branch sets no position and no EOS visibility, so lblH2, lblSYOHNNM and
                ' lblEOSCD keep their layout values there.
                Me.lblH2.Left = 1.614
                Me.lblEOSCD.Visible = True
                Me.lblSYOHNNM.Left = 1.614
            Else
                Me.lblH2.Left = 0.827
                Me.lblEOSCD.Visible = False
                Me.lblSYOHNNM.Left = 0.827
            End If
            '売上専門会社:True
        Else
            ' 1.7 is narrower than the 2.756 used when the product-detail columns are hidden. The
            ' difference is the room the four product-detail cells occupy beside the name.
            Me.lblSYOHNNM.Width = 1.7
            Me.lblHINBANNM.Visible = True
            Me.lblCOLONM.Visible = True
            Me.lblSIZENM.Visible = True
            Me.lblKISETUNM.Visible = True
            Me.lblH16.Visible = True
            Me.lblH17.Visible = True
            Me.lblH18.Visible = True
            Me.lblH19.Visible = True
        End If


        ' Fills the condition block and sets every column caption. Setting text does not change
        ' visibility, so captions of columns hidden here or below stay hidden.
        Me.sub検索条件設定処理()

        ' Radio group 1 is read with gintRbnFlag here. sub検索条件設定処理 prints the same group in lbl12
        ' using gintRbn1_Type instead, and Detail_Format also picks its bookmark kind from
        ' gintRbn1_Type. The subtotal caption and the bookmark kind therefore follow two separate
        ' switches.
        Dim intGbxnum1 As Integer = 1

        ' The subtotal caption is the chosen option name of radio group 1 plus "計". A flag outside
        ' 1 to 3 keeps the layout text.
        Select Case gintRbnFlag
            Case 1
                Me.lblSUB_TOTAL.Text = gudtラジオボックス項目Data(intGbxnum1).mstrchkNm1 & "計"
            Case 2
                Me.lblSUB_TOTAL.Text = gudtラジオボックス項目Data(intGbxnum1).mstrchkNm2 & "計"
            Case 3
                Me.lblSUB_TOTAL.Text = gudtラジオボックス項目Data(intGbxnum1).mstrchkNm3 & "計"

        End Select

        ' Both group footers are set visible on every run, whatever the layout says, so subtotal
        ' and shop-total bands always print.
        Me.GrpFSUB.Visible = True
        Me.GrpFTENPO.Visible = True

        '下代非表示なら列を削除する。
        If gintIni下代表示 = 0 Then
            ' Only controls are hidden here. FetchData still computes DKIN and SAI_DKEI for every
            ' row, so the fields hold values that no visible control shows.
            Me.lblH7.Visible = False
            Me.lblH15.Visible = False
            Me.lblDKIN.Visible = False
            ' lblDKIN and lblSAI_DKEI are the detail cells. txtSAI_DKEI_A and txtSAI_DKEI_T carry
            ' the same column in the sub-group and shop footers, so hiding all six removes the
            ' cost column from every band.
            Me.lblSAI_DKEI.Visible = False
            Me.txtSAI_DKEI_A.Visible = False
            Me.txtSAI_DKEI_T.Visible = False
        End If

        ' These are the only fields declared. FetchData and the header must use exactly these
        ' names.
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")
        Me.Fields.Add("TENPO")
        Me.Fields.Add("TANA")
        Me.Fields.Add("TENPOCD")
        Me.Fields.Add("TENPONM")
        Me.Fields.Add("SUB_KEY")
        Me.Fields.Add("JAN")
        Me.Fields.Add("SYOHNNM")
        Me.Fields.Add("BUMON")
        Me.Fields.Add("MAKER")
        Me.Fields.Add("ITAK")
        Me.Fields.Add("UKIN")
        Me.Fields.Add("DKIN")
        Me.Fields.Add("ZEN_TANA_KOSU")
        Me.Fields.Add("SIIRE_KOSU")
        Me.Fields.Add("FURI_KOSU")
        Me.Fields.Add("URI_KOSU")
        Me.Fields.Add("TYO_KOSU")
        Me.Fields.Add("TANA_KOSU")
        Me.Fields.Add("SAI_KOSU")
        Me.Fields.Add("SAI_DKEI")
        Me.Fields.Add("HINBANNM")
        Me.Fields.Add("COLONM")
        Me.Fields.Add("SIZENM")
        Me.Fields.Add("KISETUNM")
        ' EOSCD is declared on every run, but FetchData assigns it only when gintEOSCD is 1.
        Me.Fields.Add("EOSCD")

        ' i starts at 0 here rather than the declared 1, so the first detail row is white.
        i = 0
        ' These counters are reset each time DataInitialize runs, but mintI is not. A second run
        ' of the same instance therefore starts FetchData at the row count and reaches EOF on its
        ' first call, so each instance reads gdtbMain once.
        mintPage = 0 'FIRST PAGE
        mintGyo = 0 'GYO SET
        mbln1LinePrint = True '= FIRST LINE PRINT
        '初期表示

        'ヘッダタイトル

        Me.Fields("TITLE").Value = gHeaderTitle
        ' The header values are assigned once here and FetchData never touches them. Every page
        ' therefore carries the same title, program ID, version, sequence and print time. The
        ' print time is the moment DataInitialize ran, not the moment each page printed.
        Me.Fields("PGMID").Value = gstrPGMID
        Me.Fields("VER").Value = gstrVER
        ' "#######0" prints a zero sequence as "0".
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The characters in the pattern print as written, except the colons. They are time
        ' separators and follow the current culture.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' The progress maximum is the row count captured at construction. FetchData reports the
        ' current count in slot 1.
        gcntFP.mcntFPintPbar(0) = Me.mintDetailMax
    End Sub


    '****************************************************************************
    '*　処理概要：DBから取得したデータを検索し、帳票にはめ込む処理
    '*　補足説明：
    '****************************************************************************
    Private Sub RptMT0710A_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        'データテーブルを最後まで読み切ったら終了
        If mintI > mintDetailMax - 1 Then
            ' Example: with 3 rows, mintDetailMax is 3. Calls with mintI at 0, 1 and 2 each fill a
            ' row, and the fourth call finds 3 > 2 and ends. With no rows, the first call already
            ' finds 0 > -1, so no detail row is produced and only the values set in DataInitialize
            ' exist.
            eArgs.EOF = True
            Exit Sub
        End If

        'Fieldにデータを渡している部分

        Me.Fields("TENPONM").Value = ""
        ' Rows are read in table order; nothing here sorts them. SAI_KOSU near the end is counted
        ' minus expected stock, so a shortfall is negative: TANA_KOSU 8 and TYO_KOSU 10 give -2.
        ' SAI_DKEI is the same difference in cost: 12000 against 15000 prints "-3,000". CDec
        ' throws on DBNull, so TANA_KOSU, TYO_KOSU, TANA_DKEI and TYO_DKEI must all hold values.
        With gdtbMain.Rows(mintI)
            ' Each .Item lookup is by column name. gdtbMain therefore needs TENPO, SUB, SYOHN,
            ' SYOHN_NM, ITAK, UKIN, DKIN, BUMON, MAKER and the quantity and cost columns, and a
            ' missing name throws ArgumentException on the first row. Inside this With block the
            ' current row is gdtbMain.Rows(mintI). mintI only changes after End With.
            Me.Fields("TENPO").Value = .Item("TENPO")
            ' SUB_KEY and TENPOCD are formatted text without separators, while TENPO keeps the raw
            ' value.
            Me.Fields("SUB_KEY").Value = Format(.Item("SUB"), "#######0")
            ' "####0" prints the shop with no grouping: shop 123 prints "123" and shop 0 prints
            ' "0". The same value goes raw into TENPO, which the bookmark text reads through
            ' lblTENPO.
            Me.Fields("TENPOCD").Value = Format(.Item("TENPO"), "####0")
            ' The sub-group key is also the shelf number of the bookmark and the sub-group footer.
            Me.Fields("TANA").Value = Me.Fields("SUB_KEY").Value
            ' The assignment converts SUB to Integer implicitly, so a DBNull SUB throws
            ' InvalidCastException here. GrpHSUB_Format prints mintTana, so the number it shows is
            ' the SUB of whichever row FetchData read most recently when the sub-group header
            ' formats.
            mintTana = .Item("SUB")

            '店名
            Me.Fields("TENPONM").Value = FncTenpo_Nm_Get(.Item("TENPO"))

            '商品コード
            Me.Fields("JAN").Value = Format(.Item("SYOHN"), "############0")

            'EOSコード
            If gintEOSCD = 1 Then
                ' The "#" pattern prints nothing for a zero code. This field is set only when
                ' gintEOSCD is 1.
                Me.Fields("EOSCD").Value = Format(FncEOSCD_Get(.Item("TENPO"), .Item("SYOHN")), "#")
            End If

            '商品名
            Me.Fields("SYOHNNM").Value = .Item("SYOHN_NM")

            '品種
            Me.Fields("ITAK").Value = .Item("ITAK")

            ' "###,##0" groups every three digits: 1234567 prints "1,234,567" and zero prints "0".
            Me.Fields("UKIN").Value = Format(.Item("UKIN"), "###,##0")
            ' DKIN is formatted and filled even when DataInitialize has hidden the cost columns.
            Me.Fields("DKIN").Value = Format(.Item("DKIN"), "###,##0")

            '部門
            Me.Fields("BUMON").Value = Format(.Item("BUMON"), "###0")
            ' Neither pattern groups digits, so department 15 prints "15" and maker 1234567 prints
            ' "1234567". Detail_Format turns the printed department and maker texts back into
            ' numbers with CInt for its name lookups.
            Me.Fields("MAKER").Value = Format(.Item("MAKER"), "########0")

            '品番,色名,サイズ名,季節
            If gintIniSenmon = 1 Then
                With gobjSyohn
                    ' Clears the shared product object before loading entry 0, so keys left from
                    ' an earlier lookup do not affect this one.
                    .sub商品_Clear_All()
                    ' Entry 0 is keyed by company, shop and product code, and all three are set
                    ' before fnc商品_get is called. The company comes from gintIni会社; shop and
                    ' product come from the current row.
                    .mudtSYOHN(0).mintKAISYA = gintIni会社
                    ' The inner With hides the outer row, so the row has to be named in full here.
                    .mudtSYOHN(0).mintTENPO = gdtbMain.Rows(mintI).Item("TENPO")
                    .mudtSYOHN(0).mlngCD = gdtbMain.Rows(mintI).Item("SYOHN")
                    ' True means the lookup produced data for entry 0, and the four fields are
                    ' then filled from it. Any other result takes the Else branch, which blanks
                    ' all four.
                    If .fnc商品_get = True Then
                        '季節
                        Me.Fields("KISETUNM").Value = .mudtSYOHN(0).mintKISETU
                        '品番
                        Me.Fields("HINBANNM").Value = .mudtSYOHN(0).mstrHINBAN
                        '色名
                        If gintIniColorNM = False Then
                            ' Color name comes from the name table when gintIniColorNM is False;
                            ' otherwise the product's own color text is used. Size below follows
                            ' the same choice through gintIniSizeNM.
                            Me.Fields("COLONM").Value = FncSNAME_Get(8, .mudtSYOHN(0).mintCOLONO)
                        Else
                            Me.Fields("COLONM").Value = .mudtSYOHN(0).mstrCOLOR
                        End If
                        'サイズ名
                        If gintIniSizeNM = 0 Then
                            ' gintIniSizeNM is compared with 0 and gintIniColorNM above with
                            ' False, which also means 0. So 0 selects the name-table path for
                            ' both, and any other value uses the product's own text. The 8 and 9
                            ' passed to FncSNAME_Get are the codes the name table is queried with.
                            Me.Fields("SIZENM").Value = FncSNAME_Get(9, .mudtSYOHN(0).mintSIZENO)
                        Else
                            Me.Fields("SIZENM").Value = .mudtSYOHN(0).mstrSSIZE
                        End If
                    Else
                        ' Field values persist between FetchData calls. Blanking all four here
                        ' keeps the previous product's details from printing on a row whose lookup
                        ' failed.
                        Me.Fields("HINBANNM").Value = ""
                        Me.Fields("COLONM").Value = ""
                        Me.Fields("SIZENM").Value = ""
                        Me.Fields("KISETUNM").Value = ""
                    End If
                End With
            End If

            '前月末個数
            Me.Fields("ZEN_TANA_KOSU").Value = Format(.Item("ZEN_TANA_KOSU"), "####,##0")
            '仕入個数
            Me.Fields("SIIRE_KOSU").Value = Format(.Item("SIIRE_KOSU"), "####,##0")
            '振替個数
            Me.Fields("FURI_KOSU").Value = Format(.Item("FURI_KOSU"), "####,##0")
            '売上個数
            Me.Fields("URI_KOSU").Value = Format(.Item("URI_KOSU"), "####,##0")
            '調整在庫個数
            Me.Fields("TYO_KOSU").Value = Format(.Item("TYO_KOSU"), "####,##0")
            '棚卸在庫個数 
            Me.Fields("TANA_KOSU").Value = Format(.Item("TANA_KOSU"), "####,##0")
            '差異個数
            Me.Fields("SAI_KOSU").Value = Format(CDec(.Item("TANA_KOSU")) - CDec(.Item("TYO_KOSU")), "####,##0")
            '差異大計
            Me.Fields("SAI_DKEI").Value = Format(CDec(.Item("TANA_DKEI")) - CDec(.Item("TYO_DKEI")), "####,##0")

        End With


        ' Advancing before the progress update makes the bar show rows done, 1 after the first
        ' row.
        mintI = mintI + 1
        '進捗ダイアログ連動
        gcntFP.mcntFPintPbar(1) = mintI
        ' The display refresh runs once per fetched row, after slot 1 holds the new count. With
        ' 200 rows the bar goes from 1 of 200 after the first call to 200 of 200 after the last
        ' one. The EOF call does not update it.
        gcntFP.cntsubFP_Disp(6)

        ' EOF False tells the report this call produced a row to print and that it should fetch
        ' again.
        eArgs.EOF = False
    End Sub


    ''' <summary>
    ''' Builds the bookmark path from this row's label texts. The backslashes nest shop, group key
    ''' and product as levels in the bookmark tree. Cases 2 and 3 pass the label text to CInt, which
    ''' throws if the department or maker code is empty or not numeric. Any other gintRbn1_Type adds
    ''' no bookmark.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        '明細合計のカウント

        Select Case gintRbn1_Type
            Case 1  '店舗・商品
                ' Example: shop 12 with name A, shelf 3 and product 4901234567894 with name B give
                ' the path "(店舗:12)A\(棚番号:3)\(商品:4901234567894)B". The shelf text is TANA, which
                ' FetchData copies from the sub-group key.
                Detail.AddBookmark("(店舗:" & Me.lblTENPO.Text & ")" & Me.lblTENPONM.Text & "\(棚番号:" & Me.lblTANA.Text & ")\(商品:" & Me.lblJAN.Text & ")" & Me.lblSYOHNNM.Text)
            Case 2  '部門・商品
                ' The department code appears twice in the path: once as the printed label text,
                ' and once passed through CInt to fncBUMON_Nm_Get for its name. Label text "15"
                ' becomes 15 for the lookup.
                Detail.AddBookmark("(店舗:" & Me.lblTENPO.Text & ")" & Me.lblTENPONM.Text & "\(部門:" & Me.lblBUMON.Text & ")" & fncBUMON_Nm_Get(CInt(Me.lblBUMON.Text)) & "\(商品:" & Me.lblJAN.Text & ")" & Me.lblSYOHNNM.Text)
            Case 3  'メーカー・商品
                ' The maker level follows the same pattern as the department case: the printed
                ' code, then its name from fncMAKER_Nm_Get. Maker "1234567" is looked up as
                ' 1234567.
                Detail.AddBookmark("(店舗:" & Me.lblTENPO.Text & ")" & Me.lblTENPONM.Text & "\(メーカー:" & Me.lblMAKER.Text & ")" & fncMAKER_Nm_Get(CInt(Me.lblMAKER.Text)) & "\(商品:" & Me.lblJAN.Text & ")" & Me.lblSYOHNNM.Text)
        End Select

        ' Even counts print white and odd counts WhiteSmoke. i is set to 0 in DataInitialize and
        ' at every GrpFSUB footer, so each sub-group starts with a white row.
        If i Mod 2 = 0 Then
            Me.Detail.BackColor = System.Drawing.Color.White
        Else
            Me.Detail.BackColor = System.Drawing.Color.WhiteSmoke
        End If

        ' This is the report-level i. The routines that build the condition block declare their
        ' own local i, so they do not move this counter.
        i += 1

    End Sub

    ''' <summary>
    ''' Restarts the shading so the first row of the next sub-group is white.
    ''' </summary>
    Private Sub GrpFSUB_Format(ByVal sender As Object, ByVal e As EventArgs) Handles GrpFSUB.Format
        i = 0
    End Sub

    ''' <summary>
    ''' Writes the current sub-group key into lblSUB_TOTAL_NUMBER, a label in the sub-group footer,
    ''' when the sub-group header formats. The label keeps that text until the next header formats,
    ''' so the footer of the same group shows it. Example: mintTana 305 prints "305", and 0 prints
    ''' "0".
    ''' </summary>
    Private Sub GrpHSUB_Format(ByVal sender As Object, ByVal e As EventArgs) Handles GrpHSUB.Format
        Me.lblSUB_TOTAL_NUMBER.Text = Format(mintTana, "#######0")
    End Sub

    '***************************
    '* 印刷条件等の印字
    '***************************
    Private Sub sub検索条件設定処理()

        ' Builds the list of active print conditions, orders it by POSY, and prints it into ten
        ' slots. It then fills the three radio-group lines and the column captions.
        Dim dtbTitle保持 As DataTable = New DataTable

        '一端タイトル情報を収めるデータテーブルに表示したい順に格納しておく。

        Dim intData_Max As Integer

        ' The table is created just above and gets its five columns and defaults here. The ByRef
        ' argument is used only to add columns to the same table object; it is not replaced.
        Call subdtbTitle_New_Set(dtbTitle保持)
        ' Starts at -1 so that after Sub検索条件格納 it holds the index of the last row added. That is
        ' the upper bound Sub検索条件設定 expects, and -1 means no row.
        intData_Max = -1
        ' Rows are added in item order 1 to 27, not in the order they should print. The sort that
        ' follows puts them in print order.
        Call Sub検索条件格納(dtbTitle保持, intData_Max)

        ' Slots are filled by sorted position, not by item number. The row with the smallest POSY
        ' goes to lbl1, the next to lbl2, and so on.
        Dim dvSortTitle = dtbTitle保持.DefaultView
        ' Clone copies the columns and their default values but no rows. This gives an empty table
        ' of the same shape to receive the sorted rows.
        Dim dtbTitle = dtbTitle保持.Clone
        ' POSY is an Integer column, so the sort is numeric and 9 comes before 10. With no ASC or
        ' DESC keyword the order is ascending.
        dvSortTitle.Sort = " POSY "
        For Each drv As DataRowView In dvSortTitle
            ' ImportRow copies each row's values into dtbTitle in view order. The copies therefore
            ' survive the Clear of the original table below.
            dtbTitle.ImportRow(drv.Row)
        Next

        '保持用データテーブルを破棄
        dtbTitle保持.Clear()
        ' From here on the sorted copy is what Sub検索条件設定 reads.
        dtbTitle保持 = dtbTitle

        '表示するデータをデータテーブルから検索し、印字する。
        Call Sub検索条件設定(dtbTitle保持, intData_Max)

        dtbTitle保持 = Nothing

        '======================
        '特殊共通項目 ラジオボタン2 編集
        '======================
        Dim INT_GBXNUM2DATA As Integer

        INT_GBXNUM2DATA = 2

        ' Radio group 2 prints in lbl11 and group 1 in lbl12, so label numbers do not follow group
        ' numbers. The text is the group name, two spaces, then the chosen option name. A type
        ' outside 1 to 8 leaves the label visible with its layout text.
        If gudtラジオボックス項目Data(INT_GBXNUM2DATA).mintFlag = 1 Then
            Me.lbl11.Visible = True
            ' The type picks which of the eight option names follows the group name. For example,
            ' type 3 with group name G and option name N prints "G  N".
            Select Case gintRbn2_Type
                Case 1
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm1
                Case 2
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm2
                Case 3
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm3
                Case 4
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm4
                Case 5
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm5
                Case 6
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm6
                Case 7
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm7
                Case 8
                    Me.lbl11.Text = gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM2DATA).mstrchkNm8
            End Select
        End If

        '======================
        '特殊共通項目 ラジオボタン1 編集
        '======================
        Dim INT_GBXNUM1DATA As Integer

        INT_GBXNUM1DATA = 1

        ' Radio group 1 goes to lbl12, using the same pattern as group 2.
        If gudtラジオボックス項目Data(INT_GBXNUM1DATA).mintFlag = 1 Then
            ' As with group 2, a flag other than 1 skips the whole block, so lbl12 keeps its
            ' layout visibility and text.
            Me.lbl12.Visible = True
            Select Case gintRbn1_Type
                Case 1
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm1
                Case 2
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm2
                Case 3
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm3
                Case 4
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm4
                Case 5
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm5
                Case 6
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm6
                Case 7
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm7
                Case 8
                    Me.lbl12.Text = gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM1DATA).mstrchkNm8
            End Select
        End If

        '======================
        '特殊共通項目 ラジオボタン3 編集
        '======================
        Dim INT_GBXNUM3DATA As Integer

        INT_GBXNUM3DATA = 3

        ' Radio group 3 goes to lbl13, using the same pattern.
        If gudtラジオボックス項目Data(INT_GBXNUM3DATA).mintFlag = 1 Then
            Me.lbl13.Visible = True

            ' Group 3 is chosen by gintRbn3_Type, just as groups 1 and 2 use gintRbn1_Type and
            ' gintRbn2_Type. All three switches are read only here and, for group 1, in
            ' Detail_Format.
            Select Case gintRbn3_Type
                Case 1
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm1
                Case 2
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm2
                Case 3
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm3
                Case 4
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm4
                Case 5
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm5
                Case 6
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm6
                Case 7
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm7
                Case 8
                    Me.lbl13.Text = gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(INT_GBXNUM3DATA).mstrchkNm8
            End Select
        End If

        ' ----- Fieldにデータを渡している部分
        Dim INT_H1DATA As Integer = 1

        ' Captions come from header record 1 and are set for every column, including columns
        ' hidden in DataInitialize.
        Me.lblH1.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm1
        Me.lblH2.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm2
        Me.lblH3.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm3
        Me.lblH4.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm4
        Me.lblH5.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm5
        Me.lblH6.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm6
        Me.lblH7.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm7
        Me.lblH8.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm8
        Me.lblH9.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm10
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm11
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm12
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm13
        Me.lblH14.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm14
        Me.lblH15.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm15
        Me.lblH16.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm16
        Me.lblH17.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm17
        Me.lblH18.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm18
        Me.lblH19.Text = gudt帳票ヘッダー項目Data(INT_H1DATA).mstrHeaderNm19
    End Sub

    ' **********************************************
    ' *  dtbTitle保持用データテーブル初期設定
    ' **********************************************
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)

        ' Clear removes rows only. On the new table passed in it has nothing to remove, and it
        ' leaves any existing columns in place.
        dtbtitle.Clear()
        ' Columns.Add throws on a duplicate name, so this must run once, on a fresh table. The
        ' defaults leave TO empty and TOFLAG at 0 for rows that set only FROM, so CInt and CStr in
        ' Sub検索条件設定 never meet DBNull.
        dtbtitle.Columns.Add("NAME", GetType(String))
        ' POSY is typed Integer so that the DataView sort in sub検索条件設定処理 orders positions
        ' numerically rather than as text.
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        dtbtitle.Columns.Add("FROM", GetType(String))
        ' Rows write "TO". DataTable column lookup falls back to a case-insensitive match, so "TO"
        ' finds this "To" column; any other spelling would not.
        dtbtitle.Columns.Add("To", GetType(String))
        ' TOFLAG is Integer. Sub検索条件設定 converts it with CInt and compares it with 1 to decide
        ' whether the To half of a slot is shown.
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))

        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0
    End Sub

    '***************************
    '* 印刷条件格納処理
    '***************************
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, _
                            ByRef intJ As Integer _
                            )
        ' This local i shadows the report field i. The loop covers items 1 to 28, but items 24 to
        ' 26 and 28 have no case and never add a row. Each added row advances intJ by one, so intJ
        ' always ends as the index of the last row added.
        Dim i As Integer

        '抽出条件のタイトル帳票に表示したい順に格納しておく。
        For i = 1 To 28
            ' Inside this With, .gudt項目Data is the form's item table, indexed by the loop's i. The
            ' From and To boxes are still reached through the full form name, which refers to the
            ' same form object.
            With gFrmプリント範囲

                ' Each case reads item i's flag, name and position from the item table, and the
                ' matching From and To boxes on the form. An item whose condition fails adds
                ' nothing and leaves intJ unchanged.
                Select Case i
                    '店舗
                    Case 1
                        ' The shop row prints when the shop condition is on, or when one shop is
                        ' fixed (any value other than 99999). Only the 99999 case gets a To value.
                        ' For a single shop the row shows From alone, because TOFLAG keeps its
                        ' default 0.
                        If .gudt項目Data(i).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            ' The two Ifs in this case are independent, so both can add a row.
                            ' With flag 10 and a fixed shop, the first If holds through its second
                            ' test and the free-selection If holds too. Item 1 then contributes
                            ' two rows with the same POSY.
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            ' mintPosY decides which slot this condition lands in after sorting.
                            ' The item number i does not.
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            ' Asterisks are removed from the item name before it is printed.
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            ' From is the text of the form's shop From box as entered, without
                            ' formatting.
                            row_S("FROM") = gFrmプリント範囲.txt店舗From.Text

                            If gintIni処理店舗 = 99999 Then
                                row_S("TO") = gFrmプリント範囲.txt店舗To.Text
                                row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            End If

                            dtbTitle.Rows.Add(row_S)

                        End If
                        '自由選択設定
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = "自由選択"
                            row_S("TO") = ""
                            row_S("TOFLAG") = 0
                            dtbTitle.Rows.Add(row_S)
                        End If

                    Case 2
                        '年月日
                        If gFrmプリント範囲.lbl年月.Visible Then
                            Dim row_S2 As DataRow
                            intJ = intJ + 1
                            row_S2 = dtbTitle.NewRow
                            row_S2("POSY") = .gudt項目Data(i).mintPosY
                            row_S2("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S2("FROM") = gFrmプリント範囲.txt年月From.Text
                            row_S2("TO") = gFrmプリント範囲.txt年月To.Text
                            row_S2("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S2)
                        End If

                    Case 3
                        ' Unlike item 2, item 3 requires flag 1 and then depends on the To box's
                        ' visibility for its range half.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S3 As DataRow
                            intJ = intJ + 1
                            row_S3 = dtbTitle.NewRow
                            row_S3("POSY") = .gudt項目Data(i).mintPosY
                            row_S3("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S3("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' The To value and its flag are copied only when the To box is
                            ' visible; otherwise the row prints From alone.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                row_S3("TO") = gFrmプリント範囲.txt日付To.Text
                                row_S3("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(row_S3)
                        End If

                        '大分類
                    Case 4
                        ' Items 4 to 23 and 27 follow one shape when their flag is 1: name with
                        ' asterisks removed, position, From and To from that item's own boxes, and
                        ' the item's TOFLAG. Whether the To half prints depends only on that
                        ' TOFLAG.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt大分類From.Text
                            row_S("TO") = gFrmプリント範囲.txt大分類To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If

                        '分類
                    Case 5
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt分類From.Text
                            row_S("TO") = gFrmプリント範囲.txt分類To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If

                        '部門

                    Case 6
                        ' Items 1, 6, 7, 8 and 19 are the ones with a free-selection branch. For
                        ' items 6, 7, 8 and 19, a flag cannot equal 1 and also 10 or 11, so at
                        ' most one of their two Ifs adds a row.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt部門From.Text
                            row_S("TO") = gFrmプリント範囲.txt部門To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                        '自由選択設定
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = "自由選択"
                            row_S("TO") = ""
                            row_S("TOFLAG") = 0
                            dtbTitle.Rows.Add(row_S)
                        End If

                        '仕入先
                    Case 7
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            row_S("TO") = gFrmプリント範囲.txt仕入先To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                        '自由選択設定
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = "自由選択"
                            row_S("TO") = ""
                            row_S("TOFLAG") = 0
                            dtbTitle.Rows.Add(row_S)
                        End If

                    Case 8

                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            row_S("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                        '自由選択設定
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = "自由選択"
                            row_S("TO") = ""
                            row_S("TOFLAG") = 0
                            dtbTitle.Rows.Add(row_S)
                        End If
                    ' Items 2 to 5, 9 to 18, 20 to 23 and 27 have no free-selection branch. A flag
                    ' of 10 or 11 on any of them adds no row.
                    Case 9
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt商品From.Text
                            row_S("TO") = gFrmプリント範囲.txt商品To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 10
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt得意先From.Text
                            row_S("TO") = gFrmプリント範囲.txt得意先To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 11
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt担当者From.Text
                            row_S("TO") = gFrmプリント範囲.txt担当者To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 12
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            row_S("TO") = gFrmプリント範囲.txtクラスTo.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If

                    Case 13
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt委託From.Text
                            row_S("TO") = gFrmプリント範囲.txt委託To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 14
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            row_S("TO") = gFrmプリント範囲.txtレポートTo.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 15
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            row_S("TO") = gFrmプリント範囲.txtレジTo.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 16
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt品番From.Text
                            ' VB identifiers ignore case, so txt品番to resolves to the same form
                            ' member however its declaration capitalizes it.
                            row_S("TO") = gFrmプリント範囲.txt品番to.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 17
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            row_S("TO") = gFrmプリント範囲.txtカラーTo.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 18
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            row_S("TO") = gFrmプリント範囲.txtサイズTo.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 19
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt季節From.Text
                            row_S("TO") = gFrmプリント範囲.txt季節To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                        '自由選択設定
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = "自由選択"
                            row_S("TO") = ""
                            row_S("TOFLAG") = 0
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 20
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt年月日From.Text
                            row_S("TO") = gFrmプリント範囲.txt年月日To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 21
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            row_S("TO") = gFrmプリント範囲.txt年月日２To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 22
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            row_S("TO") = gFrmプリント範囲.txt年月日３To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    Case 23
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            row_S("TO") = gFrmプリント範囲.txt年月日４To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                    ' Item 27 takes its From and To from the txt店舗１ boxes, which are separate from
                    ' the shop boxes item 1 reads.
                    Case 27
                        If .gudt項目Data(i).mintFlag = 1 Then
                            Dim row_S As DataRow
                            intJ = intJ + 1
                            row_S = dtbTitle.NewRow
                            row_S("POSY") = .gudt項目Data(i).mintPosY
                            row_S("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            row_S("FROM") = gFrmプリント範囲.txt店舗１From.Text
                            row_S("TO") = gFrmプリント範囲.txt店舗１To.Text
                            row_S("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(row_S)
                        End If
                End Select
            End With
        Next
    End Sub

    '****************************************************************************
    '*　処理概要：抽出条件の印字
    '*　補足説明：
    '****************************************************************************
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, _
        ByVal intmax As Integer)

        ' This local i shadows the report field i, so the loop does not disturb the shading
        ' counter used by Detail_Format.
        Dim i As Integer
        ' Holds the sorted row for the current slot and is reassigned on each pass of the loop.
        Dim rowsbtlt As DataRow
        ' intmax comes from Sub検索条件格納 and equals the row count minus one, so Rows(i) stays in
        ' range. Only ten slots exist: rows from the eleventh on are read but not printed. With no
        ' conditions intmax is -1 and the loop does not run.
        For i = 0 To intmax
            ' This is a row of the sorted table, so slot order follows ascending POSY rather than
            ' item number.
            rowsbtlt = dtbTitle.Rows(i)
            ' The row index maps to a fixed slot: 0 fills lbl1 with its From, Kara and To labels,
            ' and so on up to 9 for lbl10. Index 10 and above match no case.
            Select Case i
                Case 0

                    ' TOFLAG 1 shows the range mark and the To value. Any other value leaves those
                    ' two labels at their layout visibility. Slots 2 to 10 below follow the same
                    ' pattern.
                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl1Kara.Visible = True
                        Me.lbl1To.Visible = True
                        ' CStr of TO gives the column default "" for rows that never set it. With
                        ' TOFLAG 1, for example, From 001 prints in lbl1From and To 050 in lbl1To,
                        ' with lbl1Kara between them.
                        Me.lbl1To.Text = CStr(rowsbtlt("TO"))
                    End If

                    ' The name and From labels are shown for every filled slot, whatever TOFLAG
                    ' is. Slots beyond the last condition are not touched and keep their layout
                    ' visibility and text.
                    Me.lbl1.Visible = True
                    Me.lbl1From.Visible = True
                    Me.lbl1.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl1From.Text = CStr(rowsbtlt("FROM"))

                Case 1
                    ' Slot 2 repeats the slot 1 logic with the lbl2 labels. The same holds for
                    ' each later case, which differs only in the label set it writes.
                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl2Kara.Visible = True
                        Me.lbl2To.Visible = True
                        Me.lbl2To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl2.Visible = True
                    Me.lbl2From.Visible = True
                    Me.lbl2.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl2From.Text = CStr(rowsbtlt("FROM"))

                Case 2
                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl3Kara.Visible = True
                        Me.lbl3To.Visible = True
                        Me.lbl3To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl3.Visible = True
                    Me.lbl3From.Visible = True
                    Me.lbl3.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl3From.Text = CStr(rowsbtlt("FROM"))

                Case 3

                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl4Kara.Visible = True
                        Me.lbl4To.Visible = True
                        Me.lbl4To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl4.Visible = True
                    Me.lbl4From.Visible = True
                    Me.lbl4.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl4From.Text = CStr(rowsbtlt("FROM"))

                Case 4

                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl5Kara.Visible = True
                        Me.lbl5To.Visible = True
                        Me.lbl5To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl5.Visible = True
                    Me.lbl5From.Visible = True
                    Me.lbl5.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl5From.Text = CStr(rowsbtlt("FROM"))

                Case 5

                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl6Kara.Visible = True
                        Me.lbl6To.Visible = True
                        Me.lbl6To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl6.Visible = True
                    Me.lbl6From.Visible = True
                    Me.lbl6.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl6From.Text = CStr(rowsbtlt("FROM"))

                Case 6

                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl7Kara.Visible = True
                        Me.lbl7To.Visible = True
                        Me.lbl7To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl7.Visible = True
                    Me.lbl7From.Visible = True
                    Me.lbl7.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl7From.Text = CStr(rowsbtlt("FROM"))

                Case 7

                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl8Kara.Visible = True
                        Me.lbl8To.Visible = True
                        Me.lbl8To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl8.Visible = True
                    Me.lbl8From.Visible = True
                    Me.lbl8.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl8From.Text = CStr(rowsbtlt("FROM"))

                Case 8
                    ' Slots 9 and 10 are the last two. When there are more than ten conditions,
                    ' the ones with the largest POSY values are the ones left unprinted.
                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl9Kara.Visible = True
                        Me.lbl9To.Visible = True
                        Me.lbl9To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl9.Visible = True
                    Me.lbl9From.Visible = True
                    Me.lbl9.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl9From.Text = CStr(rowsbtlt("FROM"))

                Case 9
                    If CInt(rowsbtlt("TOFLAG")) = 1 Then
                        Me.lbl10Kara.Visible = True
                        Me.lbl10To.Visible = True
                        Me.lbl10To.Text = CStr(rowsbtlt("TO"))
                    End If

                    Me.lbl10.Visible = True
                    Me.lbl10From.Visible = True
                    Me.lbl10.Text = CStr(rowsbtlt("NAME"))
                    Me.lbl10From.Text = CStr(rowsbtlt("FROM"))

            End Select
        Next

    End Sub

End Class
