''' <summary>
''' Dialog that edits Zone161Table's start page and page count. Enter confirms through AcceptButton.
''' </summary>
Public Class PageRangeForm

#Region "Form_Load"

    ''' <summary>
    '''		Form Load
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		EventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		Form の Load イベントで動作する
    ''' </remarks>
    Private Sub PageRangeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '通常使用されるﾌｫｰﾑのｽﾀｲﾙに設定
        '---------------------------------------------------------------------
        a_FrmHid(Me)                                                        'hidden
        '---------------------------------------------------------------------

        'ユーザー設定
        '---------------------------------------------------------------------
        aZ16_Prp()                                                          'Properties
        '---------------------------------------------------------------------

    End Sub

#End Region

#Region "Form_Shown"

    ''' <summary>
    '''		Form Shown
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		EventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		Form の Shown イベントで動作する
    ''' </remarks>
    Private Sub PageRangeForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        'ユーザー設定
        '---------------------------------------------------------------------
        aZ16_SetCon()                                                       'ｺﾝﾄﾛｰﾙ定型設定
        ' Values are loaded before focusing, so the GotFocus selection covers the loaded text
        ' rather than the previous one.
        NumPge1.Focus()                                                     'ﾌｫｰｶｽ設定
        '---------------------------------------------------------------------

        'ﾌｫｰﾑ中央化
        '---------------------------------------------------------------------
        a_FrmCtr(Me, False)
        '---------------------------------------------------------------------

        'ﾒｯｾｰｼﾞ表示制御
        '---------------------------------------------------------------------
        aZzc_Msg(False, "しばらくお待ちください…")                          'ﾒｯｾｰｼﾞ表示制御
        '---------------------------------------------------------------------

    End Sub

#End Region

#Region "Form_Form_Closing"

    ''' <summary>
    '''		Form Closing
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		FormClosingEventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		Form の Closing イベントで動作する
    ''' </remarks>
    Private Sub PageRangeForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

#End Region

#Region "BtnEnt1_Click"

    ''' <summary>
    '''		Button Enter Click
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		EventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		Button の Click イベントで動作する
    ''' </remarks>
    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click

        ' Data is stored before closing, so the table already holds the new values when the caller
        ' resumes.
        aZ16_SetDat()                                                       'データセット

        ' BtnEnt1 has no DialogResult, so a modal caller gets Cancel from ShowDialog even on
        ' confirm. Acceptance is signalled only through Zone161Table.bEnt.
        Close()                                                             'フォームのクローズ

    End Sub

#End Region

#Region "BtnEsc1_Click"

    ''' <summary>
    '''		Button Escape Click
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		EventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		Button の Click イベントで動作する
    ''' </remarks>
    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click

        ' Esc also reaches here through CancelButton. No table value is written on this path.
        Me.Close()                                                          'フォームのクローズ

    End Sub

#End Region

#Region "NumPge1_GotFocus"

    ''' <summary>
    '''		NumericUpDown Page Got Focus
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		EventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		NumericUpDown の GotFocus イベントで動作する
    ''' </remarks>
    Private Sub NumPge1_GotFocus(sender As Object, e As EventArgs) Handles NumPge1.GotFocus

        ' Text includes the thousands separator, so 1234 shows as "1,234" and all 5 characters are
        ' selected. Typing then replaces the whole number.
        NumPge1.Select(0, NumPge1.Text.Length)                              'テキストの選択

    End Sub

#End Region

#Region "NumPgeS_GotFocus"

    ''' <summary>
    '''		NumericUpDown Page Got Focus
    ''' </summary>
    ''' <param name="sender">
    '''		Object   : イベント発生元
    ''' </param>
    ''' <param name="e">
    '''		EventArgs: イベント情報
    ''' </param>
    ''' <remarks>
    '''		NumericUpDown の GotFocus イベントで動作する
    ''' </remarks>
    Private Sub NumPgeS_GotFocus(sender As Object, e As EventArgs) Handles NumPgeS.GotFocus

        NumPgeS.Select(0, NumPgeS.Text.Length)  'テキストの選択

    End Sub

#End Region

#Region "Event"

#End Region

#Region "Private"

#Region "Constants"

    ''' <summary>
    ''' The same title is used for the styling call and the window caption.
    ''' </summary>
    Private Const z2FrmTtl As String = "ページ指定"

#End Region

#Region "aZ16_Prp"

    ''' <summary>
    '''		Properties
    ''' </summary>
    ''' <remarks>
    '''		ﾌﾟﾛﾊﾟﾃｨ
    ''' </remarks>
    Private Sub aZ16_Prp()

        ApplyFormStyle(Me, XplBak1, True, z2FrmTtl)                         'ﾌｫｰﾑ/枠色設定/ﾀｲﾄﾙ
        Me.Text = z2FrmTtl                                                           'ﾌｫｰﾑﾀｲﾄﾙ

    End Sub

#End Region

#Region "aZ16_SetCon"

    ''' <summary>
    '''		Set Controls
    ''' </summary>
    ''' <remarks>
    '''		ｺﾝﾄﾛｰﾙにﾃﾞｰﾀを設定する
    ''' </remarks>
    Private Sub aZ16_SetCon()

        ' b0Evt stays False while the table values are copied into the controls, and becomes True
        ' only once both are set.
        b0Evt = False                                                                                                                   '制御変数初期化

        ' Assigning Value throws ArgumentOutOfRangeException unless the stored number lies within
        ' Minimum 0 and Maximum 99999. This applies to both fields.
        NumPge1.Value = Zone161Table.nPgeStt                                                                                            '開始ページ
        NumPgeS.Value = Zone161Table.nPgeS                                                                                              'ページ数

        b0Evt = True                                                                                                                    '制御変数を真に設定

    End Sub

#End Region

#Region "aZ16_SetDat"

    ''' <summary>
    '''		Set Data
    ''' </summary>
    ''' <remarks>
    '''		ｺﾝﾄﾛｰﾙの値をﾃﾞｰﾀに設定する
    ''' </remarks>
    Private Sub aZ16_SetDat()

        ' This form only ever sets bEnt to True. The cancel path leaves it as it was.
        Zone161Table.bEnt = True                                                                                                        '決定
        ' Value is a Decimal with no decimal places, so its text carries no thousands separator.
        ' For example, 1,234 on screen is passed as "1234".
        Zone161Table.nPgeStt = n_Cchg(NumPge1.Value.ToString)                                                                           '開始ページ
        Zone161Table.nPgeS = n_Cchg(NumPgeS.Value.ToString)                                                                             'ページ数

    End Sub

#End Region
#End Region

End Class
