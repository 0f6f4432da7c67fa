''' <summary>
''' The correction-message pane under the score, and the text service of the whole program. The
''' texts and chord names are literal tables, so they answer from construction: other forms read
''' them in their Load before this form is shown, and the error captions need them too.
''' </summary>
Public Class frmMessage
    ''' <summary>Correct.Index of each line of lstMessage, in line order.</summary>
    Private LineIndex As New List(Of Integer)
    ''' <summary>Correct.Index of the correction marked on the score; 0 when none is shown.</summary>
    Private DisplayIndex As Integer
    ''' <summary>First and last area of the marked span, kept for Clear_Correct.</summary>
    Private DisplayArea1 As Integer
    Private DisplayArea2 As Integer

    ''' <summary>
    ''' Japanese text of word Index; "" for an index no caller uses. Rule r of the correction
    ''' check reads StringWord(350 + r), and voice v reads StringWord(v + 103).
    ''' </summary>
    Public Function StringWord(ByVal Index As Integer) As String
        ' Each index maps straight to a literal string with no lookup table or state, so the text
        ' is ready as soon as the form object exists. Numbers with no case, such as 7, 21 or 101,
        ' fall to Case Else and give "". Several indexes give the same text (22 and 57, 147 and
        ' 148, 480, 481 and 521), so a text cannot be turned back into one index.
        Select Case Index
            ' Labels, navigation words, status texts, tool tips and the chord-tone legend
            Case 5 : Return "小節"
            Case 6 : Return "拍"
            Case 8 : Return "タイトル"
            Case 9 : Return "小節数"
            Case 10 : Return "拍子"
            Case 11 : Return "分割数"
            Case 12 : Return "調"
            Case 13 : Return "課題"
            Case 14 : Return "和音アシスタント"
            Case 15 : Return "添削レベル"
            Case 16 : Return "使用する和音"
            Case 17 : Return "長調"
            Case 18 : Return "短調"
            Case 20 : Return "添削"
            Case 22 : Return "開く"
            Case 23 : Return "閉じる"
            Case 24 : Return "テンポ"
            Case 25 : Return "楽器"
            Case 27 : Return "キャンセル"
            Case 28 : Return "音域"
            Case 29 : Return "ファイルパス"
            Case 30 : Return "ソロ"
            Case 32 : Return "ナビゲーション"
            Case 33 : Return "ステージ"
            Case 34 : Return "バス課題"
            Case 35 : Return "ソプラノ課題"
            Case 36 : Return "サンプル"
            Case 37 : Return "スタンダード"
            Case 38 : Return "プロフェッショナル"
            Case 39 : Return "EX"
            Case 43 : Return "ファイルを開いています。しばらくお待ちください。"
            Case 52 : Return "編集"
            Case 56 : Return "新規作成"
            Case 57 : Return "開く"
            Case 59 : Return "名前を付けて保存"
            Case 62 : Return "保存"
            Case 63 : Return "ファイルの削除"
            Case 64 : Return "調"
            Case 65 : Return "和音記号"
            Case 66 : Return "コードネーム"
            Case 68 : Return "試聴"
            Case 70 : Return "拍子"
            Case 71 : Return "バス"
            Case 72 : Return "根音"
            Case 73 : Return "第9音"
            Case 74 : Return "第3音"
            Case 75 : Return "第4音"
            Case 76 : Return "第5音"
            Case 77 : Return "第6音"
            Case 78 : Return "第7音"
            Case 79 : Return "その他"
            Case 88 : Return "印刷"
            Case 89 : Return "半音上げる"
            Case 90 : Return "半音下げる"
            Case 91 : Return "最初から再生"
            Case 92 : Return "再生"
            Case 93 : Return "一時停止"
            Case 94 : Return "停止"
            Case 96 : Return "上書き保存"
            Case 97 : Return "新しい解答として保存"
            Case 98 : Return "未回答"
            Case 99 : Return "ページ設定"
            ' Print preview, frmPanel actions, voice names (Voice + 103), file filter, freeze tips
            Case 100 : Return "印刷プレビュー"
            Case 102 : Return "削除"
            Case 103 : Return "閉じる"
            Case 104 : Return "バス"
            Case 105 : Return "テノール"
            Case 106 : Return "アルト"
            Case 107 : Return "ソプラノ"
            Case 108 : Return "タイ"
            Case 109 : Return "タイを外す"
            Case 110 : Return "和声ファイル (*.hmn;*.hm)|*.hmn;*.hm|すべてのファイル (*.*)|*.*"
            Case 112 : Return "音符を固定"
            Case 113 : Return "固定を解除"
            ' Captions of the chord tree groups
            Case 114 : Return "三和音"
            Case 115 : Return "基本形"
            Case 116 : Return "第1転回形"
            Case 117 : Return "第2転回形"
            Case 118 : Return "七の和音・九の和音"
            ' Voice names sit at 104 to 107, so voice 1 reads StringWord(104) and voice 4 reads
            ' StringWord(107). Voice 0 would land on 103, which holds another word; this is why
            ' MessageLine tests for a voice above 0 first.
            Case 119 : Return "V9"
            Case 120 : Return "ドッペルドミナント"
            Case 121 : Return "準固有和音"
            Case 122 : Return "その他"
            Case 123 : Return "V7"
            Case 124 : Return "II7"
            ' Filter string in the description|pattern pairs form that file dialogs expect, with
            ' two pairs, so the split on "|" gives four parts.
            Case 125 : Return "IV7"
            Case 126 : Return "dV"
            Case 127 : Return "dV7"
            Case 128 : Return "dV9"
            Case 129 : Return "mII"
            Case 130 : Return "mIV"
            Case 131 : Return "mVI"
            Case 132 : Return "mII7"
            Case 133 : Return "mIV7"
            Case 134 : Return "mV9"
            Case 135 : Return "mdV9"
            Case 136 : Return "mdV9(下方変位)"
            Case 137 : Return "m-II"
            Case 138 : Return "mIV+6"
            Case 140 : Return "mdV7(下方変位)"
            Case 141 : Return "-II(ナポリの和音)"
            Case 142 : Return "+I・+IV"
            Case 143 : Return "IV+6"
            Case 144 : Return "+IV7"
            Case 145 : Return "dV7(下方変位)"
            Case 146 : Return "dV9(下方変位)"
            Case 147 : Return "副属和音"
            Case 148 : Return "副属和音"
            Case 149 : Return "IIのV"
            Case 150 : Return "IVのV"
            Case 151 : Return "VIのV"
            Case 152 : Return "mIVのV"
            Case 153 : Return "mVIのV"
            Case 154 : Return "VI/3"
            Case 155 : Return "I7"
            Case 156 : Return "III"
            Case 157 : Return "VI7"
            Case 158 : Return "VII"
            ' Input errors and file tile tool tips
            Case 200 : Return "音域外です。"
            Case 202 : Return "この段の2声部はすでに入力されています。"
            Case 203 : Return "これより高い位置には置けません。"
            Case 204 : Return "ソプラノと交差しています。"
            Case 205 : Return "アルトと交差しています。"
            Case 206 : Return "テノールと交差しています。"
            Case 207 : Return "バスと交差しています。"
            Case 208 : Return "固定された音符は削除できません。"
            Case 210 : Return "MIDIを初期化できませんでした。"
            Case 211 : Return "MIDI出力デバイスが見つかりません。"
            Case 212 : Return "MIDIデバイスを開けません。"
            Case 213 : Return "作業フォルダーが設定されていません。"
            Case 214 : Return "前回の作業フォルダーが見つかりません。"
            ' The texts at 215, 216 and 218 end in a colon and a space, ready for a value to be
            ' placed after them.
            Case 215 : Return "調: "
            Case 216 : Return "小節数: "
            Case 217 : Return "課題"
            Case 218 : Return "解答数: "
            Case 219 : Return "すべてのデータを保存しました。"
            ' Menu items
            Case 220 : Return "ファイル(&F)"
            Case 221 : Return "新規作成(&N)..."
            Case 222 : Return "開く(&O)..."
            Case 223 : Return "上書き保存(&S)"
            Case 224 : Return "名前を付けて保存(&A)..."
            Case 225 : Return "ファイルの削除(&D)"
            Case 226 : Return "ページ設定(&U)..."
            Case 227 : Return "印刷(&P)"
            Case 228 : Return "終了(&X)"
            Case 229 : Return "課題の編集(&E)..."
            Case 230 : Return "編集(&E)"
            Case 231 : Return "半音上げる(&U)"
            Case 232 : Return "半音下げる(&D)"
            Case 233 : Return "音符の削除(&X)"
            Case 234 : Return "タイ(&T)"
            Case 235 : Return "選択(&S)"
            Case 236 : Return "固定長(&L)"
            Case 240 : Return "添削(&R)"
            Case 241 : Return "すべて添削(&C)"
            Case 242 : Return "アシスタント(&A)"
            Case 243 : Return "添削レベル(&L)"
            Case 244 : Return "高(&H)"
            Case 245 : Return "中(&M)"
            Case 246 : Return "低(&L)"
            Case 247 : Return "アシストなし(&N)"
            Case 248 : Return "リアルタイム(&R)"
            Case 249 : Return "一括(&P)"
            Case 250 : Return "添削なし(&N)"
            Case 251 : Return "再生(&P)"
            Case 252 : Return "最初から再生(&T)"
            Case 253 : Return "再生(&P)"
            Case 254 : Return "一時停止(&A)"
            Case 255 : Return "停止(&S)"
            Case 256 : Return "音符の固定(&F)"
            Case 257 : Return "初期設定の編集(&I)"
            Case 258 : Return "完成(&G)"
            Case 261 : Return "ツール(&T)"
            Case 262 : Return "オプション(&O)..."
            Case 263 : Return "課題(&E)"
            Case 264 : Return "和音(&C)"
            Case 265 : Return "再生(&P)"
            Case 266 : Return "1声部のみ表示(&V)"
            Case 271 : Return "ヘルプ(&H)"
            Case 272 : Return "目次(&C)..."
            Case 273 : Return "索引(&I)..."
            Case 274 : Return "ライセンスの追加(&L)..."
            Case 275 : Return "ライセンスの削除(&R)..."
            Case 276 : Return "Desk Top Harmony 2 のバージョン情報(&A)..."
            Case 277 : Return "Webページ(&W)"
            Case 278 : Return "DeskTopHarmony サイト(&D)"
            Case 279 : Return "和声サイト(&H)"
            Case 281 : Return "バス(&B)"
            Case 282 : Return "テノール(&T)"
            Case 283 : Return "アルト(&A)"
            Case 284 : Return "ソプラノ(&S)"
            Case 285 : Return "上書き(&R)"
            Case 286 : Return "追加(&A)"
            ' The "&" in menu captions marks the next letter as the access key, as in Windows
            ' Forms. The caption text itself does not show the "&".
            Case 287 : Return "クイックメニュー(&Q)..."
            Case 288 : Return "標準(&S)"
            Case 290 : Return "課題フォルダーの設定(&S)"
            Case 291 : Return "フォルダーの更新(&R)"
            Case 292 : Return "標準(&S)"
            Case 293 : Return "添削用(&C)"
            ' Message boxes, answer states, licence texts and chord label tool tips
            Case 301 : Return "エラー"
            Case 302 : Return "解答ファイルの数が上限(99)に達しました。"
            Case 303 : Return "課題ファイルは削除できません。削除できるのは解答ファイルだけです。"
            Case 304 : Return "この解答ファイルを削除しますか？"
            Case 305 : Return "未回答"
            Case 306 : Return "未完成"
            Case 307 : Return "誤答"
            Case 314 : Return "添削レベルが 0 です。添削するには添削レベルを上げてください。"
            Case 315 : Return "正解"
            Case 316 : Return "与えられた声部に合う和音を考えて、残りの声部を入力してください。"
            Case 317 : Return "旧形式(.hm)のファイルは「名前を付けて保存」で保存してください。"
            Case 318 : Return "表示言語は次回の起動時に変更されます。"
            Case 319 : Return "音域の変更は新しい楽譜から有効になります。"
            Case 320 : Return "楽譜が変更されています。変更を破棄しますか？"
            Case 322 : Return "用紙はA4・A3・B4・B5のみ使用できます。"
            Case 323 : Return "ライセンスキーを確認しました。"
            Case 324 : Return "ライセンスキーが正しくありません。"
            Case 325 : Return "他のアプリケーションで作成されたファイルと思われます。"
            Case 326 : Return "このバージョンでは使用できないファイルです。"
            Case 327 : Return "このファイル形式には対応していません。"
            Case 328 : Return "音色番号"
            Case 329 : Return "このライセンスキーは登録できません。"
            Case 330 : Return "この課題のライセンスがありません。"
            Case 337 : Return "このライセンスキーはすでに登録されています。"
            Case 338 : Return "ライセンスがありません。"
            Case 339 : Return "未登録"
            Case 340 : Return "登録済み"
            Case 342 : Return "ライセンス"
            Case 348 : Return "ライセンスの取得"
            Case 349 : Return "選んだ和音が音と合っていません。"
            ' Index 350 is the slot a rule number of 0 would read through StringWord(350 + r).
            Case 350 : Return "どの和音にも合いません。"
            ' Correction rules: the text of rule r is StringWord(350 + r)
            Case 351 : Return "選択したコードが音と合いません"
            Case 352 : Return "どのコードにも合いません"
            Case 353 : Return "禁じられた和音進行です"
            Case 354 : Return "拍節に合わない和音進行です"
            Case 355 : Return "半終止は V の和音で"
            Case 356 : Return "VI から I への進行です"
            Case 357 : Return "導音が重複しています"
            Case 358 : Return "連続5度です"
            Case 359 : Return "連続8度です"
            Case 360 : Return "声部が交差しています"
            Case 361 : Return "上3声の間隔が1オクターブを超えています"
            Case 362 : Return "第3音が重複しています"
            Case 363 : Return "V→VI で導音が主音へ進んでいません"
            ' Registration, download, start-up, option and file messages
            Case 411 : Return "コメントを見る"
            Case 412 : Return "ライセンスの登録を中止しますか？"
            Case 413 : Return "ライセンスの削除を中止しますか？"
            Case 414 : Return "次回から表示しない"
            Case 415 : Return "ライセンスキーを取得"
            Case 418 : Return "起動時にガイドを表示する"
            ' Entries 422, 426, 488 and 517 begin with a particle or a space, so they are only
            ' whole when joined after other text.
            Case 422 : Return "を登録しました。"
            Case 423 : Return "ダウンロードできる新しい機能があります。"
            Case 426 : Return " をダウンロードしました。"
            Case 427 : Return "ダウンロードしています..."
            Case 428 : Return "ダウンロードを中止しました。"
            Case 429 : Return "ダウンロードが完了しました。"
            Case 430 : Return "ファイルをコピーしています..."
            Case 431 : Return "後処理をしています..."
            Case 432 : Return "ダウンロードを中止して閉じますか？"
            Case 433 : Return "項目を選んで［ダウンロード］をクリックしてください。"
            Case 434 : Return "ダウンロード中にエラーが発生しました。"
            Case 435 : Return "バージョンを確認しています..."
            Case 438 : Return "課題を更新しています"
            Case 439 : Return "課題フォルダーが見つかりません。"
            Case 440 : Return "課題をコピーしています"
            Case 441 : Return "生年月日を入力して［次へ］をクリックしてください。"
            Case 442 : Return "確認できませんでした。"
            Case 443 : Return "確認できました。"
            Case 444 : Return "ファイルを開いています..."
            Case 445 : Return "このライセンスキーは登録されていません。"
            Case 449 : Return "課題を選んで開いてください。"
            Case 451 : Return "このコースを使うにはライセンスキーが必要です。"
            Case 453 : Return "音符が固定されていません。保存しますか？"
            Case 458 : Return "使い方ガイドを表示する"
            Case 461 : Return "著作権表示を変更するときは、著作権者の了解を得てください。"
            Case 462 : Return "変更内容は失われます。よろしいですか？"
            Case 466 : Return "読み取り専用で保存する"
            Case 467 : Return "Desk Top Harmony Chord Edition へようこそ"
            Case 469 : Return "ファイルが見つかりません。"
            Case 470 : Return "解答を保存しました。"
            ' Ends in a colon and a space so that a file count can be placed after it.
            Case 471 : Return "この課題の解答ファイルも削除しますか？ ファイル数: "
            Case 472 : Return "ファイルを削除しました。"
            Case 473 : Return "ライセンスがない場合、編集できるのは調号なし・2分の2拍子以下・4小節以内の楽譜だけです。"
            Case 474 : Return "読み取り専用のファイルは削除できません。"
            Case 475 : Return "ユーザー音域は新しい楽譜から適用されます。"
            Case 476 : Return "音符が固定されています。先に固定を解除してください。"
            Case 477 : Return "声部が決まっていない音符があります。すべての音符の声部を決めてから固定してください。"
            Case 478 : Return "先に Light のライセンスを登録してください。"
            Case 479 : Return "先に Light+ のライセンスを削除してください。"
            Case 480 : Return "この製品のライセンスキーではありません。"
            Case 481 : Return "この製品のライセンスキーではありません。"
            Case 482 : Return "作成者IDは、課題ファイルを作成した人を見分けるためのIDです。"
            Case 484 : Return "PageUp/PageDownキーで音高を変更"
            Case 485 : Return "和音記号を表示する"
            Case 487 : Return "添削しています..."
            Case 488 : Return "には入力できる場所がありません。"
            Case 489 : Return "どの声部にも入力できる場所がありません。"
            Case 490 : Return "次の入力も同じ声部にする"
            Case 491 : Return "コードネームを印刷しない"
            Case 492 : Return "和音記号を印刷しない"
            Case 493 : Return "この音には別の和音が合います。"
            Case 494 : Return "第3音の重複を許す"
            Case 495 : Return "添削"
            Case 496 : Return "上3声の1オクターブを超える間隔を許す"
            Case 497 : Return "VI→I を許す"
            Case 498 : Return "声部の交差を許す"
            Case 499 : Return "V→VI で導音の下行を許す"
            Case 502 : Return "ファイルの読み込みに失敗しました。"
            Case 507 : Return "開いているファイルのIDと異なります。登録しますか？"
            Case 513 : Return "エラーが発生しました: "
            Case 515 : Return "このファイルは Desk Top Harmony 2 用です。"
            Case 516 : Return "このファイルは Desk Top Harmony CE 用です。"
            Case 517 : Return " 必要なライセンス: "
            Case 519 : Return "ファイル・フォルダーを分析中"
            Case 521 : Return "この製品のライセンスキーではありません。"
            Case 522 : Return "先に転回形プラグインを登録してください。"
            Case 523 : Return "先にV7プラグインを削除してください。"
            Case 524 : Return "Desk Top Harmony Learning Edition へようこそ"
            Case 525 : Return "先にV7プラグインを登録してください。"
            Case 526 : Return "先にV9プラグインを削除してください。"
            ' An index with no case gives "", so an unknown index gives empty text and raises no
            ' error.
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Japanese text of display item Index (dialog captions, option pages, print preview); ""
    ''' for an index no caller uses.
    ''' </summary>
    Public Function StringDisplay(ByVal Index As Integer) As String
        ' Uses the same literal Select pattern as StringWord but a separate index range, so
        ' StringDisplay(5) and StringWord(5) give different texts. Some indexes share a text (16
        ' and 18, 54, 55 and 62, 93 and 94). Any number without a case gives "".
        Select Case Index
            Case 0 : Return "ドイツ語"
            Case 1 : Return "英語"
            Case 2 : Return "日本語"
            Case 3 : Return "オプション"
            Case 4 : Return "言語"
            Case 5 : Return "音域"
            Case 6 : Return "音名の表記"
            Case 7 : Return "表示言語"
            Case 8 : Return "バス"
            Case 9 : Return "テノール"
            Case 10 : Return "アルト"
            Case 11 : Return "ソプラノ"
            Case 12 : Return "下限"
            Case 13 : Return "上限"
            Case 14 : Return "リセット"
            Case 15 : Return "キャンセル"
            Case 16 : Return "確認"
            Case 17 : Return "登録"
            Case 18 : Return "確認"
            Case 19 : Return "グローバルライセンスキー"
            Case 20 : Return "ライセンス"
            Case 21 : Return "閉じる"
            Case 22 : Return "カレントフォルダー"
            Case 23 : Return "ナビゲート"
            Case 24 : Return "完了"
            Case 25 : Return "次へ"
            Case 26 : Return "和音の数"
            Case 27 : Return "転調"
            Case 28 : Return "和声外音"
            Case 29 : Return "ローカルライセンス"
            Case 30 : Return "製品"
            Case 31 : Return "さらに転調"
            Case 32 : Return "サンプル"
            Case 33 : Return "転調"
            Case 38 : Return "文字数"
            Case 39 : Return "16文字 (4×4)"
            Case 40 : Return "10～12文字"
            Case 41 : Return "8文字以下"
            Case 42 : Return "登録"
            Case 43 : Return "更新"
            Case 44 : Return "ダウンロード"
            Case 45 : Return "中止"
            Case 46 : Return "課題のダウンロード"
            Case 47 : Return "生年月日"
            Case 48 : Return "年"
            Case 49 : Return "月"
            Case 50 : Return "日"
            Case 51 : Return "再試行"
            Case 53 : Return "ライセンスの削除"
            Case 54 : Return " 課題集"
            Case 55 : Return " 課題集"
            Case 62 : Return " 課題集"
            Case 63 : Return "使い方"
            Case 64 : Return "お知らせ"
            Case 65 : Return "作成者ID"
            Case 66 : Return "著作権"
            Case 67 : Return "タイトル"
            Case 68 : Return "初期設定の編集"
            Case 69 : Return "完成"
            Case 70 : Return "ロック"
            Case 71 : Return "ロック解除"
            Case 72 : Return "半終止にする"
            Case 73 : Return "半終止を解除"
            Case 74 : Return "その他"
            Case 77 : Return "ファイルを開く"
            Case 78 : Return "削除"
            Case 79 : Return "プリセット"
            Case 80 : Return "作成者IDとは？"
            Case 81 : Return "内部転調"
            Case 82 : Return "縦方向にエリアを移動"
            Case 83 : Return "新規ファイルで縦方向にエリアを移動"
            Case 84 : Return "キー操作"
            Case 85 : Return "全般"
            Case 86 : Return "キー入力(&K)"
            Case 88 : Return "キー入力開始"
            Case 89 : Return "印刷"
            Case 90 : Return "印刷オプション"
            Case 91 : Return "モニター(&M)"
            Case 92 : Return "モニター"
            Case 93 : Return "音高を保持"
            Case 94 : Return "音高を保持"
            Case 95 : Return "休符のコピー(&R)"
            Case 96 : Return "休符に変更(&C)"
            Case 97 : Return "休符(&T)"
            Case 98 : Return "休符の変更(&T)"
            Case 99 : Return "ローカルキーの登録(&E)..."
            Case 100 : Return "作曲者"
            Case 101 : Return "縮小"
            Case 102 : Return "拡大"
            Case 103 : Return "ヘッダー(mm)"
            Case 104 : Return "フッター(mm)"
            Case 105 : Return "音符の間隔"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Degree name (chord symbol) of chord ChordIndex, shared with Chord.Name: "/k" puts chord
    ''' member k in the bass, "nr" omits the root. A minor chord is stored as its number + 1000
    ''' and has the same name. "" for a number that is no chord.
    ''' </summary>
    Public Function ChordName(ByVal ChordIndex As Integer) As String
        ' Removes the minor offset so that a minor chord and its major-key number share one case.
        ' For example, 1031 becomes 31 and gives "V7". The value 1000 itself is not reduced and
        ' falls to Case Else.
        If ChordIndex > 1000 Then ChordIndex -= 1000
        ' Cases are grouped by tens. Within most groups the last digit picks the position: 1 is
        ' the root in the bass, then /3, /5 and /7 follow. For example, 212 gives "(II)V7/3", and
        ' 1032 gives "V7/3" after the offset is removed. Some groups break this pattern: 92 is
        ' already "nr/3", 142 to 144 have no 141, and both 341 and 361 give "I7".
        Select Case ChordIndex
            Case 1 : Return "I"
            Case 2 : Return "II"
            Case 3 : Return "IV"
            Case 4 : Return "V"
            Case 5 : Return "VI"
            Case 11 : Return "I/3"
            Case 12 : Return "II/3"
            Case 13 : Return "IV/3"
            Case 14 : Return "V/3"
            Case 21 : Return "I/5"
            Case 22 : Return "IV/5"
            Case 23 : Return "V/5"
            Case 31 : Return "V7"
            Case 32 : Return "V7/3"
            Case 33 : Return "V7/5"
            Case 34 : Return "V7/7"
            Case 35 : Return "V7nr/3"
            Case 36 : Return "V7nr/5"
            Case 41 : Return "II7"
            Case 42 : Return "II7/3"
            Case 43 : Return "II7/5"
            Case 44 : Return "II7/7"
            Case 51 : Return "IV7"
            Case 52 : Return "IV7/3"
            Case 53 : Return "IV7/5"
            Case 54 : Return "IV7/7"
            Case 91 : Return "V9"
            Case 92 : Return "V9nr/3"
            Case 93 : Return "V9nr/5"
            Case 94 : Return "V9nr/7"
            Case 101 : Return "dV"
            Case 102 : Return "dV/3"
            Case 103 : Return "dV/5"
            Case 111 : Return "dV7"
            Case 112 : Return "dV7/3"
            Case 113 : Return "dV7/5"
            Case 114 : Return "dV7/7"
            Case 115 : Return "dV7nr/5"
            Case 121 : Return "dV9"
            Case 122 : Return "dV9nr/3"
            Case 123 : Return "dV9nr/5"
            Case 124 : Return "dV9nr/7"
            Case 131 : Return "dV7-"
            Case 132 : Return "dV7-/3"
            Case 133 : Return "dV7-/5"
            Case 134 : Return "dV7-/7"
            Case 135 : Return "dV7nr-/5"
            Case 142 : Return "dV9nr-/3"
            Case 143 : Return "dV9nr-/5"
            Case 144 : Return "dV9nr-/7"
            Case 201 : Return "(II)V"
            Case 202 : Return "(II)V/3"
            Case 203 : Return "(II)V/5"
            Case 211 : Return "(II)V7"
            Case 212 : Return "(II)V7/3"
            Case 213 : Return "(II)V7/5"
            Case 214 : Return "(II)V7/7"
            Case 215 : Return "(II)V7nr/5"
            Case 221 : Return "(II)V9"
            Case 222 : Return "(II)V9nr/3"
            Case 223 : Return "(II)V9nr/5"
            Case 224 : Return "(II)V9nr/7"
            Case 231 : Return "(IV)V"
            Case 232 : Return "(IV)V/3"
            Case 233 : Return "(IV)V/5"
            Case 241 : Return "(IV)V7"
            Case 242 : Return "(IV)V7/3"
            Case 243 : Return "(IV)V7/5"
            Case 244 : Return "(IV)V7/7"
            Case 245 : Return "(IV)V7nr/5"
            Case 251 : Return "(IV)V9"
            Case 252 : Return "(IV)V9nr/3"
            Case 253 : Return "(IV)V9nr/5"
            Case 254 : Return "(IV)V9nr/7"
            Case 261 : Return "(VI)V"
            Case 262 : Return "(VI)V/3"
            Case 263 : Return "(VI)V/5"
            Case 271 : Return "(VI)V7"
            Case 272 : Return "(VI)V7/3"
            Case 273 : Return "(VI)V7/5"
            Case 274 : Return "(VI)V7/7"
            Case 275 : Return "(VI)V7nr/5"
            Case 281 : Return "(VI)V9"
            Case 282 : Return "(VI)V9nr/3"
            Case 283 : Return "(VI)V9nr/5"
            Case 284 : Return "(VI)V9nr/7"
            Case 291 : Return "(VI)V9b"
            Case 292 : Return "(VI)V9nrb/3"
            Case 293 : Return "(VI)V9nrb/5"
            Case 294 : Return "(VI)V9nrb/7"
            Case 301 : Return "VI/3"
            Case 302 : Return "mVI/3"
            Case 311 : Return "-II"
            Case 312 : Return "-II/3"
            Case 321 : Return "+IV7"
            Case 322 : Return "+IV7/3"
            Case 323 : Return "+IV7/5"
            Case 324 : Return "+IV7/7"
            Case 331 : Return "IV+6"
            Case 332 : Return "IV+6/3"
            Case 341 : Return "I7"
            Case 351 : Return "+I"
            Case 352 : Return "+IV"
            Case 361 : Return "I7"
            Case 362 : Return "I7/3"
            Case 363 : Return "I7/5"
            Case 364 : Return "I7/7"
            Case 371 : Return "III"
            Case 372 : Return "III7"
            Case 373 : Return "III7/3"
            Case 374 : Return "III7/5"
            Case 375 : Return "III7/7"
            Case 381 : Return "VI7"
            Case 382 : Return "VI7/3"
            Case 383 : Return "VI7/5"
            Case 384 : Return "VI7/7"
            Case 391 : Return "VII"
            Case 392 : Return "VII7"
            Case 393 : Return "VII7/3"
            Case 394 : Return "VII7/5"
            Case 395 : Return "VII7/7"
            Case 501 : Return "mII"
            Case 502 : Return "mII/3"
            Case 511 : Return "mIV"
            Case 512 : Return "mIV/3"
            Case 513 : Return "mIV/5"
            Case 521 : Return "mVI"
            Case 531 : Return "mII7"
            Case 532 : Return "mII7/3"
            Case 533 : Return "mII7/5"
            Case 534 : Return "mII7/7"
            Case 541 : Return "mIV7"
            Case 542 : Return "mIV7/3"
            Case 543 : Return "mIV7/5"
            Case 544 : Return "mIV7/7"
            Case 551 : Return "mV9"
            Case 552 : Return "mV9nr/3"
            Case 553 : Return "mV9nr/5"
            Case 554 : Return "mV9nr/7"
            Case 561 : Return "mdV9"
            Case 562 : Return "mdV9nr/3"
            Case 563 : Return "mdV9nr/5"
            Case 564 : Return "mdV9nr/7"
            Case 571 : Return "mdV7-"
            Case 572 : Return "mdV7-/3"
            Case 573 : Return "mdV7-/5"
            Case 574 : Return "mdV7-/7"
            Case 575 : Return "mdV7nr-/5"
            Case 581 : Return "mdV9nr-/3"
            Case 582 : Return "mdV9nr-/5"
            Case 583 : Return "mdV9nr-/7"
            Case 601 : Return "m(IV)V9"
            Case 602 : Return "m(IV)V9nr/3"
            Case 603 : Return "m(IV)V9nr/5"
            Case 604 : Return "m(IV)V9nr/7"
            Case 611 : Return "m(VI)V"
            Case 612 : Return "m(VI)V/3"
            Case 613 : Return "m(VI)V/5"
            Case 621 : Return "m(VI)V7"
            Case 622 : Return "m(VI)V7/3"
            Case 623 : Return "m(VI)V7/5"
            Case 624 : Return "m(VI)V7/7"
            Case 625 : Return "m(VI)V7nr/5"
            Case 631 : Return "m(VI)V9"
            Case 632 : Return "m(VI)V9nr/3"
            Case 633 : Return "m(VI)V9nr/5"
            Case 634 : Return "m(VI)V9nr/7"
            Case 641 : Return "m(VI)V9b"
            Case 642 : Return "m(VI)V9nrb/3"
            Case 643 : Return "m(VI)V9nrb/5"
            Case 644 : Return "m(VI)V9nrb/7"
            Case 651 : Return "m-II"
            Case 652 : Return "m-II/3"
            Case 661 : Return "mIV+6"
            Case 662 : Return "mIV+6/3"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Advice text of exercise advice number Index. No advice texts are defined, so every number
    ''' gives "" and frmIO shows StringWord(316) instead.
    ''' </summary>
    Public Function Advice(ByVal Index As Integer) As String
        ' The result does not depend on Index; every call returns "".
        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds the list with one line per enabled item of colCorrect, in collection order, and
    ''' removes any correction shown on the score.
    ''' </summary>
    Public Sub ReMake_Message()
        ' Only the items whose Enabled is set get a line. Because of this, a line's position can
        ' differ from the item's position in colCorrect, and LineIndex holds the mapping between
        ' them.
        Dim CorrectItem As Correct

        ' The shown correction must be cleared before the list is rebuilt. Clear_Correct still
        ' holds the old DisplayArea1 and DisplayArea2 for its repaint, and it sets DisplayIndex to
        ' 0, so later calls return at once.
        Clear_Correct(True)
        ' The list and LineIndex are cleared and filled together, so entry i of LineIndex always
        ' holds the Correct.Index of line i.
        lstMessage.Items.Clear()
        LineIndex.Clear()
        ' Lines follow the order in which the items stand in colCorrect. The list is not sorted by
        ' bar or beat.
        For Each CorrectItem In colCorrect
            If CorrectItem.Enabled Then
                ' The line text and its index are added in the same step, which keeps the two
                ' lists the same length.
                lstMessage.Items.Add(MessageLine(CorrectItem))
                LineIndex.Add(CorrectItem.Index)
            End If
        Next
    End Sub

    ''' <summary>
    ''' "bar小節 beat拍: rule text (voice・voice)" for one correction. Bar and beat are those of
    ''' the span's first area; the voices are left out when the rule names none.
    ''' </summary>
    Private Function MessageLine(ByVal CorrectItem As Correct) As String
        Dim Line As String

        With CorrectItem
            ' The bar and beat come from the chord label at the span's first area. For this reason
            ' Area1 must be a valid index into colChordLabel.
            Dim AreaLabel As ChordLabel = CType(colChordLabel(.Area1), ChordLabel)
            ' Worked example: a label with Bar 3 and Beat 2, and Rule 8, gives "3" & StringWord(5)
            ' & " 2" & StringWord(6) & ": " & StringWord(358).
            Line = AreaLabel.Bar & StringWord(5) & " " & AreaLabel.Beat & StringWord(6) & ": " &
                   StringWord(350 + .Rule)
            ' Voice 0 means the rule names no voice. Voice2 is only checked inside this branch, so
            ' a second voice is never shown unless there is a first one.
            If .Voice1 > 0 Then
                Line &= " (" & StringWord(.Voice1 + 103)
                ' Example: Voice1 4 and Voice2 1 append " (" & StringWord(107) & "・" &
                ' StringWord(104) & ")". With Voice2 at 0, only the first name goes inside the
                ' brackets.
                If .Voice2 > 0 Then Line &= "・" & StringWord(.Voice2 + 103)
                Line &= ")"
            End If
        End With

        ' The result never ends with a line break; each call makes exactly one list line.
        Return Line
    End Function

    ''' <summary>
    ''' Selects the line of correction Index and frames its areas on the score. The list never
    ''' keeps the focus, so F9 still reaches fMain.
    ''' </summary>
    Public Sub Display_Correct(ByVal Index As Integer)
        ' colCorrect is keyed by the string form of the index, not by position. Index must
        ' therefore be the key of an item already in colCorrect.
        Dim CorrectItem As Correct = CType(colCorrect(CStr(Index)), Correct)

        ' IndexOf gives -1 when Index has no line, for example because its item is not enabled.
        ' Setting SelectedIndex to -1 then leaves no line selected, while the frame is still
        ' drawn.
        lstMessage.SelectedIndex = LineIndex.IndexOf(Index)
        ' The span is stored before Mark_Span runs, because Mark_Span reads it from these fields.
        ' Clear_Correct later needs the same values to repaint.
        DisplayArea1 = CorrectItem.Area1
        DisplayArea2 = CorrectItem.Area2
        ' Draws the frames with flagGraphics. The next two lines put flagScore behind picScore and
        ' invalidate it, so the frames appear on screen.
        Mark_Span(False)
        fMain.picScore.BackgroundImage = flagScore
        fMain.picScore.Invalidate()
        ' This is set last. A non-zero value tells Clear_Correct that a frame is on the score and
        ' must be repainted away.
        DisplayIndex = Index
    End Sub

    ''' <summary>
    ''' Removes the frame of the shown correction by repainting its areas; with Deselect the list
    ''' line is unselected as well. Returns at once when nothing is shown, since every key and
    ''' mouse press on the score calls it.
    ''' </summary>
    Public Sub Clear_Correct(ByVal Deselect As Boolean)
        ' The deselect happens before the early exit, so a selected line is cleared even when no
        ' frame is shown.
        If Deselect Then lstMessage.ClearSelected()
        If DisplayIndex = 0 Then Exit Sub
        ' Reset before repainting, so a second call right after this one finds 0 and returns at
        ' once.
        DisplayIndex = 0
        ' DisplayArea1 and DisplayArea2 still hold the span that was framed, so the repaint covers
        ' exactly the same areas.
        Mark_Span(True)
    End Sub

    ''' <summary>
    ''' Walks DisplayArea1..DisplayArea2 one system at a time, since Area_Rectangle covers a span
    ''' on one system only. Each piece is framed, or with Clear repainted by Area_ReDraw, whose
    ''' fill is that same rectangle and so wipes exactly the frame.
    ''' </summary>
    Private Sub Mark_Span(ByVal Clear As Boolean)
        ' The pen is 2 pixels wide in clrlblUbPos. It is created once and used for every piece of
        ' the span.
        Dim FramePen As New Pen(clrlblUbPos, 2)
        ' Starts at DisplayArea1 rather than at the start of that system, so a span that begins
        ' mid-system frames only its own areas. If DisplayArea2 is below DisplayArea1, the loop
        ' does not run at all.
        Dim First As Integer = DisplayArea1

        For Area As Integer = DisplayArea1 To DisplayArea2
            ' A StepFirst area opens a new system, so the next piece starts there.
            If CurrentArea(Area, "StepFirst") = 1 Then First = Area
            ' A piece ends at the last area of its system or at the end of the span. Example: for
            ' areas 5 to 12, where 8 is StepEnd and 9 is StepFirst, the pieces are 5 to 8 and 9 to
            ' 12.
            If Area = DisplayArea2 Or CurrentArea(Area, "StepEnd") = 1 Then
                If Clear Then
                    ' When clearing, each piece is repainted over the same First..Area range that
                    ' the framing call used, so no part of the frame is left behind.
                    Note.Area_ReDraw(First, Area)
                Else
                    With Note.Area_Rectangle(First, Area)
                        ' The rectangle is inset by 1 pixel on each side and made 2 pixels
                        ' smaller, so the 2-pixel pen stays inside the area's rectangle.
                        flagGraphics.DrawRectangle(FramePen, .X + 1, .Y + 1, .Width - 2, .Height - 2)
                    End With
                End If
            End If
        Next
        ' The pen is disposed only after the loop, since every piece uses it.
        FramePen.Dispose()
    End Sub

    ''' <summary>Number of corrections in force, i.e. the enabled items of colCorrect.</summary>
    Public ReadOnly Property CorrectCount() As Integer
        Get
            ' The count starts at 0, so an empty colCorrect or one with no enabled items gives 0.
            Dim Count As Integer
            Dim CorrectItem As Correct
            ' It counts the same Enabled test that ReMake_Message uses. So, as long as colCorrect
            ' has not changed since the last rebuild, the count equals the number of lines in
            ' lstMessage.
            For Each CorrectItem In colCorrect
                If CorrectItem.Enabled Then Count += 1
            Next
            Return Count
        End Get
    End Property

    ''' <summary>
    ''' The handler only hands the focus back to fMain. The clicked line stays selected, and this
    ''' handler does not call Display_Correct itself.
    ''' </summary>
    Private Sub lstMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMessage.Click
        ' The keyboard stays with the score.
        fMain.Select()
    End Sub
End Class
