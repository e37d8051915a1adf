'****************************************************************************
'*　処理概要：プリント範囲画面
'*　補足説明：抽出条件を項目ごとに From／To で持つ。帳票は印刷時にこの画面の項目データと
'*　　　　　　入力内容を読む。項目 24～26, 28 は入力欄を持たない。
'****************************************************************************
Public Class Frmプリント範囲
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indexed by item number 1 to 28; element 0 is never filled and keeps PosY 0. The report reads
    ''' these entries only after sub画面_Set has run.
    ''' </summary>
    Public gudt項目Data(28) As udt項目Data '(1～28)
    ''' <summary>
    ''' Each filled entry is a pair, From at index 0 and To at index 1; entries 24 to 26 and 28 stay
    ''' Nothing, which the layout loop relies on to skip them.
    ''' </summary>
    Private mtxt項目(28)() As TextBox '項目ごとの From, To

    ''' <summary>
    ''' Kept as a named field so a GAMEN row can reach it by name and change its text or visibility;
    ''' the other labels are created unnamed during layout.
    ''' </summary>
    Friend lbl年月 As New Label With {.Name = "lbl年月"}
    Friend txt店舗From As New TextBox
    Friend txt店舗To As New TextBox
    Friend txt年月From As New TextBox
    Friend txt年月To As New TextBox
    Friend txt日付From As New TextBox
    Friend txt日付To As New TextBox
    Friend txt大分類From As New TextBox
    Friend txt大分類To As New TextBox
    Friend txt分類From As New TextBox
    Friend txt分類To As New TextBox
    Friend txt部門From As New TextBox
    Friend txt部門To As New TextBox
    Friend txt仕入先From As New TextBox
    Friend txt仕入先To As New TextBox
    Friend txtメーカーFrom As New TextBox
    Friend txtメーカーTo As New TextBox
    Friend txt商品From As New TextBox
    Friend txt商品To As New TextBox
    Friend txt得意先From As New TextBox
    Friend txt得意先To As New TextBox
    Friend txt担当者From As New TextBox
    Friend txt担当者To As New TextBox
    Friend txtクラスFrom As New TextBox
    Friend txtクラスTo As New TextBox
    Friend txt委託From As New TextBox
    Friend txt委託To As New TextBox
    Friend txtレポートFrom As New TextBox
    Friend txtレポートTo As New TextBox
    Friend txtレジFrom As New TextBox
    Friend txtレジTo As New TextBox
    Friend txt品番From As New TextBox
    Friend txt品番to As New TextBox
    Friend txtカラーFrom As New TextBox
    Friend txtカラーTo As New TextBox
    Friend txtサイズFrom As New TextBox
    Friend txtサイズTo As New TextBox
    Friend txt季節From As New TextBox
    Friend txt季節To As New TextBox
    Friend txt年月日From As New TextBox
    Friend txt年月日To As New TextBox
    Friend txt年月日２From As New TextBox
    Friend txt年月日２To As New TextBox
    Friend txt年月日３From As New TextBox
    Friend txt年月日３To As New TextBox
    Friend txt年月日４From As New TextBox
    Friend txt年月日４To As New TextBox
    Friend txt店舗１From As New TextBox
    Friend txt店舗１To As New TextBox

    ''' <summary>
    ''' Items 24 to 26 and 28 are not registered, so they get neither boxes nor labels.
    ''' </summary>
    Public Sub New()
        Me.Text = "プリント範囲"
        sub項目_Add(1, "店舗", txt店舗From, txt店舗To)
        sub項目_Add(2, "年月", txt年月From, txt年月To)
        sub項目_Add(3, "日付", txt日付From, txt日付To)
        sub項目_Add(4, "大分類", txt大分類From, txt大分類To)
        sub項目_Add(5, "分類", txt分類From, txt分類To)
        sub項目_Add(6, "部門", txt部門From, txt部門To)
        sub項目_Add(7, "仕入先", txt仕入先From, txt仕入先To)
        sub項目_Add(8, "メーカー", txtメーカーFrom, txtメーカーTo)
        sub項目_Add(9, "商品", txt商品From, txt商品To)
        sub項目_Add(10, "得意先", txt得意先From, txt得意先To)
        sub項目_Add(11, "担当者", txt担当者From, txt担当者To)
        sub項目_Add(12, "クラス", txtクラスFrom, txtクラスTo)
        sub項目_Add(13, "委託", txt委託From, txt委託To)
        sub項目_Add(14, "レポート", txtレポートFrom, txtレポートTo)
        sub項目_Add(15, "レジ", txtレジFrom, txtレジTo)
        sub項目_Add(16, "品番", txt品番From, txt品番to)
        sub項目_Add(17, "カラー", txtカラーFrom, txtカラーTo)
        sub項目_Add(18, "サイズ", txtサイズFrom, txtサイズTo)
        sub項目_Add(19, "季節", txt季節From, txt季節To)
        sub項目_Add(20, "年月日", txt年月日From, txt年月日To)
        sub項目_Add(21, "年月日２", txt年月日２From, txt年月日２To)
        sub項目_Add(22, "年月日３", txt年月日３From, txt年月日３To)
        sub項目_Add(23, "年月日４", txt年月日４From, txt年月日４To)
        sub項目_Add(27, "店舗１", txt店舗１From, txt店舗１To)
        Me.Controls.Add(lbl年月)
    End Sub

    Private Sub sub項目_Add(ByVal intNo As Integer, ByVal strKey As String, ByVal txtFrom As TextBox, ByVal txtTo As TextBox)
        ' The control names are rebuilt from the key, and GAMEN rows address the boxes by these
        ' strings.
        txtFrom.Name = "txt" & strKey & "From"
        txtTo.Name = "txt" & strKey & "To"
        ' Storing the pair under its number lets the layout loop place both boxes at the same
        ' POSY.
        mtxt項目(intNo) = {txtFrom, txtTo}
        Me.Controls.AddRange(mtxt項目(intNo))
    End Sub

    '****************************************************************************
    '*　処理概要：画面設定
    '*　補足説明：dtb項目 (NO, NAME, FLAG, POSY, TOFLAG) で項目データを埋めて各行を POSY に置き、
    '*　　　　　　dtb画面 (CONTROL, TEXT, VISIBLE) で利用者が残した入力内容と表示を戻す。
    '****************************************************************************
    Public Sub sub画面_Set(ByVal dtb項目 As DataTable, ByVal dtb画面 As DataTable)
        For Each row As DataRow In dtb項目.Rows
            ' NO indexes the array directly, so it must lie in 0 to 28; a number listed twice
            ' keeps the values of its last row.
            With gudt項目Data(row("NO"))
                .mstrName = row("NAME")
                .mintFlag = row("FLAG")
                .mintPosY = row("POSY")
                .mintToTxtFlag = row("TOFLAG")
            End With
        Next

        ' Layout runs only after all KOMOKU rows are read, because each row's position comes from
        ' them; an item with no KOMOKU row sits at y 0.
        For intNo = 1 To 28
            If mtxt項目(intNo) IsNot Nothing Then
                ' Item 2 reuses the named label so GAMEN can still reach it after layout.
                Dim lblName As Label = If(intNo = 2, lbl年月, New Label)
                lblName.Text = gudt項目Data(intNo).mstrName
                lblName.SetBounds(10, gudt項目Data(intNo).mintPosY, 120, 20)
                mtxt項目(intNo)(0).SetBounds(140, gudt項目Data(intNo).mintPosY, 120, 20)
                mtxt項目(intNo)(1).SetBounds(280, gudt項目Data(intNo).mintPosY, 120, 20)
                Me.Controls.Add(lblName)
            End If
        Next
        ' Height is the deepest row's top plus 30, room for one 20-high row and a margin: a
        ' deepest POSY of 300 gives a 410 by 330 client area. The width fits the To box, which
        ' ends at 400.
        Me.ClientSize = New Size(410, gudt項目Data.Max(Function(udt) udt.mintPosY) + 30)

        For Each row As DataRow In dtb画面.Rows
            ' Runs last so the saved inputs and visibility override the layout; every CONTROL must
            ' name a control on the form, because Controls returns Nothing for an unknown name and
            ' the With block then fails.
            With Me.Controls(CStr(row("CONTROL")))
                ' A null TEXT keeps the control's current text, while VISIBLE is always applied.
                If Not IsDBNull(row("TEXT")) Then .Text = row("TEXT")
                .Visible = row("VISIBLE")
            End With
        Next
    End Sub

End Class
