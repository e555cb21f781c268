''' <summary>
''' Declares the shared types and lookup tables of the address-book program: enums of vCard-style
''' type tags for phones, addresses and e-mail, the display orders, small structures that pair a tag
''' array with a value, and strvCard, which holds one contact record. Public members of a Module are
''' visible program-wide without qualification, so the fields below act as global state. ConstItems,
''' ConstItemsTips and ConstItemOex are fixed tables of field keys and captions.
''' </summary>
Module Module1
    Public Const VerBeta As String = "b"
    Friend DispModeFlag As eDispMode                                    'メイン画面のモード
    Public Enum Models                                                  'モデル名の列挙
        au
        DoCoMo
    End Enum

    ''' <summary>
    ''' Member names follow the vCard TEL type parameter spellings, so ToString on a member gives
    ''' the tag text directly; pref has the value 0.
    ''' </summary>
    Public Enum TelType                                                 '電話タイプの列挙
        pref
        home
        work
        voice
        fax
        bbs
        cell
        car
        video
        isdn
        pcs
        pager
        msg
        modem
    End Enum

    Public Enum AdrType                                                 '住所タイプの列挙
        home
        work
        postal
        parcel
        dom
    End Enum

    Public Enum eMailType                                               'E-Maiiタイプの列挙
        pref
        internet
        x400
        tlx

    End Enum

    ''' <summary>
    ''' Types is an array because one entry can carry several tags at once, such as work and fax
    ''' together; Item holds the value itself. strAdr and streMail have the same shape.
    ''' </summary>
    Public Structure strTel                                             '電話番号の構造体
        Dim Types() As String
        Dim Item As String
    End Structure

    Public Structure strAdr                                             '住所の構造体
        Dim Types() As String
        Dim Item As String
    End Structure

    Public Structure streMail                                           '電子メールの構造体
        Dim Types() As String
        Dim Item As String
    End Structure

    Public Enum eDispMode                                               'vCardデータレコードを表示する順番
        KANA                                                            'ふりがな順
        NUMBER                                                          'メモリ番号順
        GROUP                                                           'グループ番号順
    End Enum

    ''' <summary>
    ''' ArrayList is untyped and stores structures boxed, so changing a record means copying it out,
    ''' editing the copy and storing it back, as MemRenum does.
    ''' </summary>
    Public vcds As ArrayList                                            'vCardデータレコード
    Public MapTmpFile As String                                         '地図の一時ファイル
    Public GroupName() As String                                        'グループ名

    Public photofile As String                                          '画像ファイル
    Public ButtonStatus As eDispMode                                    'グループ、ふりがな、メモリボタンの状態
    Public ModelInfo As Models                                          '昔に作っていたモデル情報：現在、意味無し
    ''' <summary>
    ''' Thirty-seven keys; phones, addresses and e-mails each get three numbered slots, every slot
    ''' followed by its own TYPE key, so this table allows three of each per record.
    ''' </summary>
    Public ConstItems() As String = {"X-REDUCATION", "N", "FN", "SORT-STRING", "ORG1", "ORG2", "TITLE", "TEL1", "TEL1TYPE", "TEL2", "TEL2TYPE", "TEL3", "TEL3TYPE", _
        "ADR1", "ADR1TYPE", "ADR2", "ADR2TYPE", "ADR3", "ADR3TYPE", _
        "EMAIL1", "EMAIL1TYPE", "EMAIL2", "EMAIL2TYPE", "EMAIL3", "EMAIL3TYPE", "URL", "ROLE", _
        "BDAY", "REV", "X-HOBBY", "X-GNO", "X-CONSTELLATION", "X-BLOODTYPE", "CLASS", "GEO", _
        "CATEGORIES", "NOTE"}                                           '標準のフィールド
    ''' <summary>
    ''' A 37-by-2 table whose column 0 repeats ConstItems in the same order, so row i holds the
    ''' Japanese caption for ConstItems(i); the X-REDUCATION caption gives the memory-number range
    ''' 0-499.
    ''' </summary>
    Public ConstItemsTips(,) As String = {{"X-REDUCATION", "メモリ番号 0-499"}, {"N", "名前"}, _
        {"FN", "名前"}, {"SORT-STRING", "フリガナ(半角)"}, {"ORG1", "組織1"}, _
        {"ORG2", "組織2"}, {"TITLE", "タイトル"}, {"TEL1", "電話番号1"}, {"TEL1TYPE", "電話番号1の種類"}, {"TEL2", "電話番号2"}, {"TEL2TYPE", "電話番号2の種類"}, {"TEL3", "電話番号3"}, {"TEL3TYPE", "電話番号3の種類"}, _
        {"ADR1", "住所1"}, {"ADR1TYPE", "住所1の種類"}, {"ADR2", "住所2"}, {"ADR2TYPE", "住所2の種類"}, {"ADR3", "住所3"}, {"ADR3TYPE", "住所3の種類"}, _
        {"EMAIL1", "E-Mail1"}, {"EMAIL1TYPE", "E-Mail1の種類"}, {"EMAIL2", "E-Mail2"}, {"EMAIL2TYPE", "E-Mail2の種類"}, {"EMAIL3", "E-Mail3"}, {"EMAIL3TYPE", "E-Mail3の種類"}, {"URL", "URL"}, {"ROLE", "職業"}, _
        {"BDAY", "誕生日"}, {"REV", "編集日時"}, {"X-HOBBY", "趣味"}, {"X-GNO", "グループ番号"}, {"X-CONSTELLATION", "星座"}, {"X-BLOODTYPE", "血液型"}, {"CLASS", "一般/シークレット"}, {"GEO", "座標"}, _
        {"CATEGORIES", "グループ名"}, {"NOTE", "メモ"}}
    ''' <summary>
    ''' Twenty-three captions; a few carry a trailing space or " :" inside the string, and those
    ''' characters are part of the value for any exact comparison.
    ''' </summary>
    Public ConstItemOex() As String = {"表示名", "電子メール アドレス", "自宅の番地", "自宅の市区町村", "自宅の郵便番号", "自宅の都道府県", "国または地域", "自宅電話番号 :", "自宅ファックス", "携帯電話 ", "個人 Web ページ", "勤務先の番地", "勤務先の市区町村", "勤務先の郵便番号", "勤務先の都道府県", "勤務先の国または地域", "勤務先電話番号", "勤務先ファックス", "会社名", "役職", "部署名", "オフィスの場所 ", "メモ"}

    ''' <summary>
    ''' 標準VcardのVcardデータ保存先
    ''' </summary>
    Structure strvCard                                                  '標準VcardのVcardデータ保存先
        Dim Begin As String
        Dim Version As String
        Dim ProductId As String
        Dim Name As String
        Dim FullName As String
        Dim SortString As String
        Dim NickName As String
        Dim Org() As String

        Dim Title As String
        Dim Tel() As strTel
        Dim Address() As strAdr
        Dim Label As String
        Dim URL As String
        Dim Role As String
        Dim BirthDay As String
        Dim eMails() As streMail
        Dim Note As String
        Dim Rev As String
        ''' <summary>
        ''' Held as text; MemRenum writes the record's zero-based position here after sorting.
        ''' </summary>
        Dim XReduction As String
        Dim XGno As String
        Dim XHobby As String
        Dim XConstellation As String
        Dim XBloodtype As String
        Dim vcClass As String
        Dim Geo As String
        Dim Categories As String
        Dim Sound() As String
        Dim Photo As String
        Dim PhotoData As String
        Dim Others() As String
    End Structure


End Module
