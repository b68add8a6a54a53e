Namespace CyroTor
''' <summary>
''' Members of a VB Module are shared and can be used without qualification by code in the CyroTor
''' namespace, so a caller writes JSS_E012022 directly. Const values are compiled into each caller,
''' so changing a text needs a rebuild of every assembly that uses it. VB has no backslash escapes,
''' so each \n here is two literal characters, a backslash and an n; a line break appears only if
''' the code that displays the text replaces them. Passing a text with {0} or {1} to String.Format
''' with too few arguments throws FormatException, so adding a placeholder obliges every caller to
''' pass the new value.
''' </summary>
Module modMessage

#Region " 選択範囲/ "

    ' 選択範囲不正エラー
    Public Const JSS_W001001 As String = "[JSS_W001001]\n選択範囲が不正です。選択しなおしてください。"

    ' テキストが設定されている場合は多角形にはできません。
    Public Const JSS_W001002 As String = "[JSS_W001002]\nテキストが設定されている場合は多角形にはできません。"

    ' 画面ロードエラー
    Public Const JSS_E001L01 As String = "[JSS_E001L01]イメージファイル読み込み失敗　ファイル名[{0}]"

    ' 画面描画業処理
    Public Const JSS_E001L02 As String = "[JSS_E001L02]画面描画処理失敗"

    ' 選択矩形描画処理
    Public Const JSS_E001L03 As String = "[JSS_E001L03]選択矩形描画処理失敗"

    ' コントロールサイズ変更処理
    Public Const JSS_E001L04 As String = "[JSS_E001L04]コントロールサイズ変更イベント処理失敗"

    ' マウス移動イベント処理
    Public Const JSS_E001L05 As String = "[JSS_E001L05]マウス移動イベント処理失敗"

    ' マウスクリックイベント処理
    Public Const JSS_E001L06 As String = "[JSS_E001L06]マウスクリックイベント処理失敗"

    ' 選択範囲種別設定処理
    Public Const JSS_E001L07 As String = "[JSS_E001L07]選択範囲プロパティ取得処理失敗"

    ' 選択範囲検証処理
    Public Const JSS_E001L08 As String = "[JSS_E001L08]選択範囲検証処理失敗"

    ' マウスダブルクリックイベント処理
    Public Const JSS_E001L09 As String = "[JSS_E001L09]マウスダブルクリックイベント処理失敗"

    ' マウスボタンダウンイベント処理 
    Public Const JSS_E001L10 As String = "[JSS_E001L10]マウスボタンダウンイベント処理失敗"

    ' マウスボタンアップイベント処理 
    Public Const JSS_E001L11 As String = "[JSS_E001L11]マウスボタンアップイベント処理失敗"

    ' キープレスイベント処理 
    Public Const JSS_E001L12 As String = "[JSS_E001L12]キープレスイベント処理失敗　キーコード[{0}]"

    ' ポイント移動処理 
    Public Const JSS_E001L13 As String = "[JSS_E001L13]ポイント移動処理失敗"

    ' ポイント確定処理
    Public Const JSS_E001L14 As String = "[JSS_E001L14]ポイント確定処理失敗"

    ' ポイント削除処理
    Public Const JSS_E001L15 As String = "[JSS_E001L15]ポイント削除処理失敗"

    ' ポイント追加処理
    Public Const JSS_E001L16 As String = "[JSS_E001L16]ポイント追加処理失敗"

    ' ポイント検索処理
    Public Const JSS_E001L17 As String = "[JSS_E001L17]ポイント検索処理失敗"

    ' 選択ポイント設定処理
    Public Const JSS_E001L18 As String = "[JSS_E001L18]選択ポイント設定処理失敗"

    ' 選択モード設定処理
    Public Const JSS_E001L19 As String = "[JSS_E001L19]選択モード設定処理失敗"

    ' 編集モード設定処理
    Public Const JSS_E001L20 As String = "[JSS_E001L20]編集モード設定処理失敗"

    ' 選択状態設定処理
    Public Const JSS_E001L21 As String = "[JSS_E001L21]選択状態設定処理失敗"

    ' 描画ロック設定処理
    Public Const JSS_E001L22 As String = "[JSS_E001L22]描画フラグ設定処理失敗"

    ' ポイントアイテム情報設定処理 
    Public Const JSS_E001L23 As String = "[JSS_E001L23]ポイントアイテム情報設定処理失敗"

    ' 画面描画エラー
    Public Const JSS_E001001 As String = "[JSS_E001001]\n画面描画に失敗しました。"

    ' 画面サイズ変更処理に失敗しました。
    Public Const JSS_E001002 As String = "[JSS_E001002]\n画面サイズ変更処理に失敗しました。"

    ' マウス移動イベント処理に失敗しました。
    Public Const JSS_E001003 As String = "[JSS_E001003]\nマウス移動イベント処理に失敗しました。"

    ' マウスクリックイベント処理に失敗しました。
    Public Const JSS_E001004 As String = "[JSS_E001004]\nマウスクリックイベント処理に失敗しました。"

    ' マウスダブルクリックイベント処理に失敗しました。
    Public Const JSS_E001005 As String = "[JSS_E001005]\nマウスダブルクリックイベント処理に失敗しました。"

    ' マウスボタンダウンイベント処理に失敗しました。
    Public Const JSS_E001006 As String = "[JSS_E001006]\nマウスボタンダウンイベント処理に失敗しました。"

    ' マウスボタンアップイベント処理に失敗しました。
    Public Const JSS_E001007 As String = "[JSS_E001007]\nマウスボタンアップイベント処理に失敗しました。"

    ' キープレスイベント処理に失敗しました。
    Public Const JSS_E001008 As String = "[JSS_E001008]\nキープレスイベント処理に失敗しました。"

#End Region

#Region " 選択範囲追加編集 "

    ' 選択範囲プロパティ取得処理失敗
    Public Const JSS_E002L01 As String = "[JSS_E002L01]選択範囲プロパティ取得処理失敗"

#End Region

#Region " イメージグループ追加/ "

    ' モニタ名が指定されていない場合
    Public Const JSS_W011001 As String = "[JSS_W011001]\nモニタ名を入力してください。"

    ' ページロード処理失敗
    Public Const JSS_E011L01 As String = "[JSS_E011L01]ページロードイベント処理失敗"

    ' データ設定処理
    Public Const JSS_E011L02 As String = "[JSS_E011L02]データ設定処理失敗"

    ' 入力チェック処理
    Public Const JSS_E011L03 As String = "[JSS_E011L03]入力チェック処理失敗"

    ' 「ＯＫ」クリック処理
    Public Const JSS_E011L04 As String = "[JSS_E011L04]「ＯＫ」ボタンクリック処理失敗"

    ' 「アイコン設定」クリック処理
    Public Const JSS_E011L05 As String = "[JSS_E011L05]「アイコン設定」ボタンクリック処理失敗　ファイル名[{0}]"

    ' プロパティ設定画面表示エラー
    Public Const JSS_E011001 As String = "[JSS_E011001]\nプロパティ設定画面の表示に失敗しました。"
    ' 変更内容の保存に失敗しました。
    Public Const JSS_E011002 As String = "[JSS_E011002]\n変更内容の保存に失敗しました。"

    ' アイコンの設定に失敗しました。
    Public Const JSS_E011003 As String = "[JSS_E011003]\nアイコンの設定に失敗しました。"

#End Region

#Region " スタイル編集処理 /"

    ' プロジェクト変更確認
    Public Const JSS_I012001 As String = "プロジェクトの内容が変更されています。保存しますか？"

    ' プロジェクトファイルバージョンチェックエラー
    Public Const JSS_I012002 As String = "指定されたファイルのプロジェクトファイルのバージョンに対応していません。"

    ' カウンタリスト削除確認（リスト選択）
    Public Const JSS_I012003 As String = "[{0}] を削除してもよろしいですか？"

    ' スタイルファイル作成完了
    Public Const JSS_I012004 As String = "スタイルファイル作成完了。"

    ' イメージリストグループ削除確認
    Public Const JSS_I012005 As String = "{0}を削除してもよろしいですか？"

    ' 選択矩形を多角形から四角形に変更する場合
    Public Const JSS_I012006 As String = "多角形から四角形に変更すると選択範囲がクリアされますがよろしいですか？"

    ' 重なっている場合
    Public Const JSS_I012007 As String = "カウンタ[{0}]とカウンタ[{1}]の選択範囲が重なっていますがこのまま実行しますか？\n※選択範囲が重なっている場合はプロパティ画面で「値が変化した場所のみ描画」のチェックをはずしてください。"

    ' 作成済みの選択範囲を多角形に変換した時に表示します
    Public Const JSS_I012008 As String = "選択範囲の形が変更されました。{0}に設定されている範囲情報が上書きされますがよろしいですか？\n「いいえ」を選択すると現在変更されている内容はキャンセルされます。"

    ' 作成済みの選択範囲にテキストを設定した時に処理を行うか確認します
    Public Const JSS_I012009 As String = "テキストタイプの場合は多角形指定はできません。"

    ' 作成済みの範囲を選択の分類をテキストタイプに変換した場合は自動で四角形タイプに修正する場合に表示します。
    Public Const JSS_I012010 As String = "テキストが設定されているため選択範囲を四角形に変換しました。"

    ' カウンタ未選択
    Public Const JSS_W012001 As String = "[JSS_W012001]\n編集するカウンタが選択されていません。"

    ' 編集対象選択範囲未選択
    Public Const JSS_W012002 As String = "[JSS_W012002]\n選択範囲を編集するカウンタが選択されていません。"

    ' プロジェクトが作成されていません。
    Public Const JSS_W012003 As String = "[JSS_W012003]\nプロジェクトが作成されていいません。"

    ' イメージファイル不足
    Public Const JSS_W012004 As String = "[JSS_W012004]\n{0}のイメージファイルは {1}枚以上必要です。"

    ' イメージファイル不在
    Public Const JSS_W012005 As String = "[JSS_W012005]\n{0}のイメージファイル[{1}]が存在しません。"

    ' カウンタ未設定
    Public Const JSS_W012006 As String = "[JSS_W012006]\nカウンタが追加されていません。"

    ' 選択範囲が不正
    Public Const JSS_W012007 As String = "[JSS_W012007]\nカウンタ[{0}]のクリッピング領域を設定してください。"

    ' 削除できないイメージを削除しようとしている場合
    Public Const JSS_W012008 As String = "[JSS_W012008]\n{0}は削除できません。"

    ' イメージ数がオーバした場合
    Public Const JSS_W012009 As String = "[JSS_W012009]\n設定できるイメージファイル数は {0}枚までです。"

    ' スタイル編集画面ロード失敗
    Public Const JSS_E012L01 As String = "[JSS_E012L01]ページロードイベント処理失敗"

    ' スタイル編集画面クローズ失敗
    Public Const JSS_E012L02 As String = "[JSS_E012L02]画面クローズイベント処理失敗"

    ' イメージ「追加」ボタンクリック処理
    Public Const JSS_E012L03 As String = "[JSS_E012L03]イメージ「追加」ボタンクリック処理失敗"

    ' イメージ「削除」ボタンクリック処理
    Public Const JSS_E012L04 As String = "[JSS_E012L04]イメージ「削除」ボタンクリック処理失敗"

    ' イメージ「下に移動」ボタンクリック処理
    Public Const JSS_E012L05 As String = "[JSS_E012L05]イメージ「下に移動」ボタンクリック処理失敗"

    ' イメージ「上に移動」ボタンクリック処理
    Public Const JSS_E012L06 As String = "[JSS_E012L06]イメージ「上に移動」ボタンクリック処理失敗"

    ' イメージ一覧選択変更イベント
    Public Const JSS_E012L07 As String = "[JSS_E012L07]イメージ一覧選択変更イベント処理失敗　ファイル名[{0}]"

    ' X座標変更イベント
    Public Const JSS_E012L08 As String = "[JSS_E012L08]X座標テキストボックス変更イベント処理失敗"

    ' Y座標変更イベント
    Public Const JSS_E012L09 As String = "[JSS_E012L09]Y座標テキストボックス変更イベント処理失敗"

    ' 高さ変更イベント
    Public Const JSS_E012L10 As String = "[JSS_E012L10]高さテキストボックス変更イベント処理失敗"

    ' 幅変更イベント
    Public Const JSS_E012L11 As String = "[JSS_E012L11]幅テキストボックス変更イベント処理失敗"

    ' 画面ロック処理
    Public Const JSS_E012L12 As String = "[JSS_E012L12]画面ロック処理失敗　ロック[{0}]"

    ' カウンタリスト描画処理
    Public Const JSS_E012L13 As String = "[JSS_E012L13]カウンタリスト描画処理失敗"

    ' Newプロジェクト作成処理
    Public Const JSS_E012L14 As String = "[JSS_E012L14]Newプロジェクト作成処理失敗"

    ' プロジェクト保存処理
    Public Const JSS_E012L15 As String = "[JSS_E012L15]プロジェクト保存処理失敗　ファイル名[{0}]"

    ' プロジェクト読込処理
    Public Const JSS_E012L16 As String = "[JSS_E012L16]プロジェクト読込処理失敗　ファイル名[{0}]"

    ' プロジェクト名前を付けて保存処理
    Public Const JSS_E012L17 As String = "[JSS_E012L17]プロジェクトの名前を付けて保存処理失敗"

    ' 「新規作成」ボタンクリックイベント
    Public Const JSS_E012L18 As String = "[JSS_E012L18]「新規作成」ボタンクリックイベント処理失敗"

    ' 「開く」ボタンクリックイベント
    Public Const JSS_E012L19 As String = "[JSS_E012L19]「開く」ボタンクリックイベント処理"

    ' カウンタ「追加」ボタンクリックイベント
    Public Const JSS_E012L20 As String = "[JSS_E012L20]カウンタ「追加」ボタンクリックイベント処理失敗"

    ' カウンタ「編集」ボタンクリックイベント
    Public Const JSS_E012L21 As String = "[JSS_E012L21]カウンタ「編集」ボタンクリックイベント処理失敗"

    ' カウンタ「削除」ボタンクリックイベント
    Public Const JSS_E012L22 As String = "[JSS_E012L22]カウンタ「削除」ボタンクリックイベント処理失敗"

    ' カウンタ「下に移動」ボタンクリックイベント
    Public Const JSS_E012L23 As String = "[JSS_E012L23]カウンタ「下に移動」ボタンクリックイベント処理失敗"

    ' カウンタ「上に移動」ボタンクリックイベント
    Public Const JSS_E012L24 As String = "[JSS_E012L24]カウンタ「上に移動」ボタンクリックイベント処理失敗"

    ' カウンタ一覧ダブルクリックイベント
    Public Const JSS_E012L25 As String = "[JSS_E012L25]カウンタ一覧ダブルクリックイベント処理失敗"

    ' カウンタ一覧選択変更イベント
    Public Const JSS_E012L26 As String = "[JSS_E012L26]カウンタ一覧選択変更イベント処理失敗"

    ' イメージ「編集」ボタンクリックイベント
    Public Const JSS_E012L27 As String = "[JSS_E012L27]イメージ「編集」ボタンクリックイベント処理失敗"

    ' 「保存」ボタンクリックイベント
    Public Const JSS_E012L28 As String = "[JSS_E012L28]「保存」ボタンクリックイベント処理失敗"

    ' 「プロパティ」ボタンクリックイベント
    Public Const JSS_E012L29 As String = "[JSS_E012L29]「プロパティ」ボタンクリックイベント処理失敗"

    ' メニュー「新規作成」ボタンクリックイベント
    Public Const JSS_E012L30 As String = "[JSS_E012L30]メニュー「新規作成」ボタンクリックイベント処理失敗"

    ' メニュー「開く」ボタンクリックイベント
    Public Const JSS_E012L31 As String = "[JSS_E012L31]メニュー「開く」ボタンクリックイベント処理失敗"

    ' メニュー「保存」ボタンクリックイベント
    Public Const JSS_E012L32 As String = "[JSS_E012L32]メニュー「保存」ボタンクリックイベント処理失敗"

    ' メニュー「名前を付けて保存」ボタンクリックイベント
    Public Const JSS_E012L33 As String = "[JSS_E012L33]メニュー「名前を付けて保存」ボタンクリックイベント処理失敗"

    ' スタイルファイル作成処理
    Public Const JSS_E012L34 As String = "[JSS_E012L34]スタイルファイル作成処理失敗"

    ' 入力チェック処理
    Public Const JSS_E012L35 As String = "[JSS_E012L35]入力チェック処理失敗"

    ' 「スタイルファイル作成」ボタンクリックイベント
    Public Const JSS_E012L36 As String = "[JSS_E012L36]「スタイルファイル作成」ボタンクリックイベント処理失敗"

    ' メニュー「スタイルファイル作成」ボタンクリックイベント
    Public Const JSS_E012L37 As String = "[JSS_E012L37]メニュー「スタイルファイル作成」ボタンクリックイベント処理失敗"

    ' 「テスト」ボタンクリックイベント
    Public Const JSS_E012L38 As String = "[JSS_E012L38]「テスト」ボタンクリックイベント処理失敗"

    ' メニュー「ヘルプ」ボタンクリックイベント
    Public Const JSS_E012L39 As String = "[JSS_E012L39]メニュー「ヘルプ」ボタンクリックイベント処理失敗"

    ' イメージグループ情報プロジェクト設定処理
    Public Const JSS_E012L40 As String = "[JSS_E012L40]イメージグループ情報プロジェクト設定処理失敗"

    ' イメージリスト描画処理
    Public Const JSS_E012L41 As String = "[JSS_E012L41]イメージリスト描画処理失敗　グループインデックス[{0}]"

    ' 「イメージグループ」リスト選択変更イベント
    Public Const JSS_E012L42 As String = "[JSS_E012L42]「イメージグループ」リスト選択変更イベント処理失敗"

    ' イメージグループ「追加」ボタンクリックイベント
    Public Const JSS_E012L43 As String = "[JSS_E012L43]イメージグループ「追加」ボタンクリックイベント処理失敗"

    ' イメージグループ「削除」ボタンクリックイベント
    Public Const JSS_E012L44 As String = "[JSS_E012L44]イメージグループ「削除」ボタンクリックイベント処理失敗"

    ' イメージグループ設定コンボボックス表示処理
    Public Const JSS_E012L45 As String = "[JSS_E012L45]イメージグループ設定コンボボックス表示処理失敗"

    ' イメージ一覧キーダウンイベント
    Public Const JSS_E012L46 As String = "[JSS_E012L46]イメージ一覧キーダウンイベント処理失敗"

    ' カウンタ一覧キーダウンイベント
    Public Const JSS_E012L47 As String = "[JSS_E012L47]カウンタ一覧キーダウンイベント処理失敗"

    ' イメージ範囲選択データ設定処理
    Public Const JSS_E012L48 As String = "[JSS_E012L48]イメージ範囲選択データ設定処理失敗"

    ' イメージ範囲のプロジェクト設定処理
    Public Const JSS_E012L49 As String = "[JSS_E012L49]イメージ範囲のプロジェクト設定失敗"

    ' イメージ選択範囲チェック処理
    Public Const JSS_E012L50 As String = "[JSS_E012L50]イメージ選択範囲チェック処理失敗"

    ' イメージ範囲選択イベント
    Public Const JSS_E012L51 As String = "[JSS_E012L51]イメージ範囲選択イベント処理失敗"

    ' イメージ選択範囲重なりチェック処理
    Public Const JSS_E012L52 As String = "[JSS_E012L52]イメージ選択範囲重なりチェック処理失敗"

    ' カウンタオーバーラップ情報プロジェクト設定処理
    Public Const JSS_E012L53 As String = "[JSS_E012L53]カウンタオーバーラップ情報プロジェクト設定処理失敗"

    ' 描画テキスト取得処理
    Public Const JSS_E012L54 As String = "[JSS_E012L54]描画テキスト取得処理失敗"

    ' イメージ選択範囲変更イベント
    Public Const JSS_E012L55 As String = "[JSS_E012L55]イメージ選択範囲変更イベント処理失敗"

    ' イメージグループ設定処理 
    Public Const JSS_E012L56 As String = "[JSS_E012L56]イメージグループ設定処理失敗"

    ' イメージグループ設定処理 
    Public Const JSS_E012L57 As String = "[JSS_E012L57]イメージグループ設定処理失敗"

    ' イメージ選択範囲変更イベント 
    Public Const JSS_E012L58 As String = "[JSS_E012L58]イメージ選択範囲変更イベント処理失敗"

    ' メニュー 「オプション」ボタンクリックイベント
    Public Const JSS_E012L59 As String = "[JSS_E012L59]メニュー「オプション」ボタンクリックイベント処理失敗"

    ' 設定ファイル読込処理
    Public Const JSS_E012L60 As String = "[JSS_E012L60]設定ファイル読込処理失敗　ファイル名[{0}]"

    ' 設定ファイル書込処理
    Public Const JSS_E012L61 As String = "[JSS_E012L61]設定ファイル書込処理失敗　ファイル名[{0}]"

    'スタイル作成画面表示エラー
    Public Const JSS_E012001 As String = "[JSS_E012001]\nスタイル作成画面の表示に失敗しました。"

    ' スタイル編集画面終了エラー
    Public Const JSS_E012002 As String = "[JSS_E012002]\nスタイル作成画面を正常に閉じれませんでした。"

    ' イメージリスト追加エラー
    Public Const JSS_E012003 As String = "[JSS_E012003]\nイメージリストの追加に失敗しました。"

    ' イメージリスト削除エラー
    Public Const JSS_E012004 As String = "[JSS_E012004]\n選択されたイメージの削除に失敗しました。"

    ' イメージリスト下に移動エラー
    Public Const JSS_E012005 As String = "[JSS_E012005]\n選択されたイメージリストの移動に失敗しました。"

    ' イメージリスト上に移動エラー
    Public Const JSS_E012006 As String = "[JSS_E012006]\n選択されたイメージリストの移動に失敗しました。"

    ' イメージファイル 読込エラー
    Public Const JSS_E012007 As String = "[JSS_E012007]\n選択されたイメージを表示できませんでした。　ファイル名[{0}]"

    ' X座標エラー
    Public Const JSS_E012008 As String = "[JSS_E012008]\nイメージ選択範囲設定に失敗しました。"

    ' Y座標エラー
    Public Const JSS_E012009 As String = "[JSS_E012009]\nイメージ選択範囲設定に失敗しました。"

    ' 幅エラー
    Public Const JSS_E012010 As String = "[JSS_E012010]\nイメージ選択範囲設定に失敗しました。"

    ' 高さエラー
    Public Const JSS_E012011 As String = "[JSS_E012011]\nイメージ選択範囲設定に失敗しました。"

    ' new project エラー
    Public Const JSS_E012012 As String = "[JSS_E012012]\nプロジェクトの新規作成に失敗しました。"

    ' open project エラー
    Public Const JSS_E012013 As String = "[JSS_E012013]\nプロジェクトのオープンに失敗しました。"

    ' カウンタ追加エラー
    Public Const JSS_E012014 As String = "[JSS_E012014]\nカウンタの追加に失敗しました。"

    ' カウンタ編集エラー
    Public Const JSS_E012015 As String = "[JSS_E012015]\nカウンタの編集に失敗しました。"

    ' カウンタ削除エラー
    Public Const JSS_E012016 As String = "[JSS_E012016]\nカウンタの削除に失敗しました。"

    ' カウンタ下に移動エラー
    Public Const JSS_E012017 As String = "[JSS_E012017]\nカウンタの移動に失敗しました。"

    ' カウンタ上に移動エラー
    Public Const JSS_E012018 As String = "[JSS_E012018]\nカウンタの移動に失敗しました。"

    ' カウンタ編集エラー
    Public Const JSS_E012019 As String = "[JSS_E012019]\nカウンタの編集に失敗しました。"

    ' カウンタ一覧選択エラー
    Public Const JSS_E012020 As String = "[JSS_E012020]\nカウンタ一覧選択の選択に失敗しました。"

    ' イメージの範囲選択
    Public Const JSS_E012021 As String = "[JSS_E012021]\nイメージ選択範囲編集処理に失敗しました。"

    ' プロジェクト保存エラー
    Public Const JSS_E012022 As String = "[JSS_E012022]\nプロジェクトの保存に失敗しました。"

    ' プロパティ編集エラー
    Public Const JSS_E012023 As String = "[JSS_E012023]\nプロパティの編集処理に失敗しました。"

    ' New project エラー
    Public Const JSS_E012024 As String = "[JSS_E012024]\nプロジェクトの新規作成に失敗しました。"

    ' Open Project エラー
    Public Const JSS_E012025 As String = "[JSS_E012025]\nプロジェクトのオープンに失敗しました。"

    ' Save Project エラー
    Public Const JSS_E012026 As String = "[JSS_E012026]\nプロジェクトの保存に失敗しました。"

    ' Save Project As エラー
    Public Const JSS_E012027 As String = "[JSS_E012027]\nプロジェクトの名前を付けて保存に失敗しました。"

    ' style file エラー
    Public Const JSS_E012028 As String = "[JSS_E012028]\nスタイルファイルの保存に失敗しました。"

    ' style file エラー
    Public Const JSS_E012029 As String = "[JSS_E012029]\nスタイルファイルの保存に失敗しました。"

    ' Test actionエラー
    Public Const JSS_E012030 As String = "[JSS_E012030]\nテスト実行に失敗しました。"

    ' help file 起動
    Public Const JSS_E012031 As String = "[JSS_E012031]\nヘルプファイルの表示に失敗しました。"

    ' image group select
    Public Const JSS_E012032 As String = "[JSS_E012032]\nイメージリストグループの選択に失敗しました。"

    ' image group インデックスエラー
    Public Const JSS_E012033 As String = "[JSS_E012033]\nイメージリストグループの追加に失敗しました。"

    ' image group インデックスエラー
    Public Const JSS_E012034 As String = "[JSS_E012034]\nイメージリストグループの削除に失敗しました。"

    ' イメージグループ設定エラー
    Public Const JSS_E012035 As String = "[JSS_E012035]\nイメージグループ設定処理に失敗しました。"

    ' イメージ一覧キーイベントエラー
    Public Const JSS_E012036 As String = "[JSS_E012036]\nイメージ一覧キーイベント処理に失敗しました。"

    ' カウンタ一覧キーイベントエラー
    Public Const JSS_E012037 As String = "[JSS_E012037]\nカウンタ一覧キーイベント処理に失敗しました。"

    ' 選択範囲選択イベントエラー
    Public Const JSS_E012038 As String = "[JSS_E012038]\n選択範囲の選択イベント処理に失敗しました。"

    ' 選択範囲変更イベントエラー
    Public Const JSS_E012039 As String = "[JSS_E012039]\n選択範囲変更イベント処理に失敗しました。"

    ''' <summary>
    ''' Has exactly the same wording as JSS_E012041 below, so on screen the two are told apart only
    ''' by their bracketed tag. Keep the tag at the front if the wording changes. Like the other
    ''' numeric E entries in this region, it puts \n after the tag and has no placeholder, so it can
    ''' be shown as is without String.Format.
    ''' </summary>
    Public Const JSS_E012040 As String = "[JSS_E012040]\nイメージグループの設定処理に失敗しました。"

    ''' <summary>
    ''' Same wording as JSS_E012040, and the same as JSS_E012035 except for the の particle. The tag
    ''' in the text is the only thing that shows which failure path produced the message.
    ''' </summary>
    Public Const JSS_E012041 As String = "[JSS_E012041]\nイメージグループの設定処理に失敗しました。"

    ''' <summary>
    ''' Has no placeholder, so it says nothing about which selection failed. JSS_E012038 and
    ''' JSS_E012039 cover the selection event and the change event under their own tags, and the
    ''' L-tagged texts such as JSS_E012L51 and JSS_E012L55 are the log-line counterparts.
    ''' </summary>
    Public Const JSS_E012042 As String = "[JSS_E012042]\n選択範囲の選択に失敗しました。"

    ' プロジェクトファイル形式エラー
    Public Const JSS_E012043 As String = "[JSS_E012043]\n[{0}]は K.T StyleCreate のプロジェクトファイルではありません。"

    Public Const JSS_E012044 As String = "[JSS_E012044]\nオプションの設定処理に失敗しました。"

    ' スタイル作成オプション
    Public Const JSS_I013001 As String = "このチェックをＯＮにすると表示がちらつく場合があります。"

#End Region

#Region " スタイル設定追加編集 "

    ' 画面ロードエラー
    Public Const JSS_W013001 As String = "[JSL_W113001]\n画面ロードイベント処理失敗"

    ' カウンタ名重複
    Public Const JSS_W013002 As String = "[JSL_W113002]\n同じカウンタ名が存在します。名称を変更してください。"

    ' 編集するカウンタ未選択
    Public Const JSS_W013003 As String = "[JSL_W113003]\n編集するカウンタが選択されていません。"

    ' 画面ロード処理失敗
    Public Const JSS_E013L01 As String = "[JSL_E013001]画面ロードイベント処理失敗"

    ' 「ＯＫ」クリック処理
    Public Const JSS_E013L02 As String = "[JSL_E013006]「ＯＫ」ボタンクリック処理失敗"

    ' 画面表示エラー
    Public Const JSS_E013001 As String = "[JSL_E113001]\n設定編集画面の表示に失敗しました。"

    ' 変更内容保存エラー
    Public Const JSS_E013002 As String = "[JSS_E013002]\n変更内容の保存に失敗しました。"

#End Region

End Module
End Namespace
