''' <summary>
''' Holds the names shared by the auto-numbering code: client and server INI file names, section and
''' key names, custom property names, and two structures for drawing-number and classification
''' records. MdlCommon combines D_INI_FILENAME_C with the application directory to find the client
''' INI. It then reads the server INI path from the section and key whose literals match
''' D_INI_SVINIFILE_PKEY and D_INI_SVINIFILE_CKEY. Its list reader uses the same section literal as
''' D_INI_DISPLAY_PKEY. The public variables without Const, such as EDABAN_SW and the three _ASB
''' strings, are not assigned in this module.
''' </summary>
Module MdlDefine
    Public Const D_INI_FILENAME_C = "AutoNo-Client.ini"                 'INIファイル名(クライアント用)
    Public Const D_INI_SVINIFILE_PKEY = "サーバ情報"                     'セクションキー(フォルダ名)
    Public Const D_INI_SVINIFILE_CKEY = "SVINIFILE"                     'セクションキー(SVのINIファイルパス)

    Public Const D_INI_FILENAME_S = "AutoNo-SV.ini"                     'INIファイル名(SV上にある設定iniファイル)
    Public Const D_INI_DISPLAY_PKEY = "入力情報"                         'セクションキー(フォルダ名)
    Public Const D_INI_DAIBUNRUI_CKEY = "分類"                           'ディレクトリキー
    Public Const D_INI_AUTOSAIBAN_KETA = "桁数"                          'ディレクトリキー
    Public Const D_INI_EDABAN_SW = "改版使用"                            'ディレクトリキー
    Public EDABAN_SW As String

    Public Const D_INI_AUTONO_K_PKEY = "自動採番"                        'セクションキー(フォルダ名)
    Public Const D_INI_AUTONO_S_PKEY = "自動採番"                        'セクションキー(フォルダ名)
    Public Const D_INI_AUTONOEDA_K_CKEY = "改版"                         'ディレクトリキー(自動採番-改版)
    Public Const D_INI_ZOKUSEI_CKEY = "属性名"                           'ディレクトリキー(属性名)

    Public Const D_PROP_ZUMENBANGOU = "図面番号"
    Public Const D_PROP_KAIHAN = "改版"
    Public Const D_PROP_BUNRUI = "分類"

    Public D_PROP_BUNRUI_ASB As String                               'カスタムプロパティ"分類"の文字列
    Public D_PROP_ZUMENBANGOU_ASB As String                          'カスタムプロパティ"図面番号"の文字列
    Public D_PROP_KAIHAN_ASB As String                               'カスタムプロパティ"改版"の文字列


    Structure typeASB                                               '分類別の図番情報
        Dim strBUNRUI As String                                     '図面分類
        Dim strZUMENBANGOU As String                                '図面番号
        Dim strKAIHAN As String                                     '改版
    End Structure
    Structure typeDaibunrui
        Dim strName As String                                       '大分類の名称
        Dim strCode As String                                       '大分類のコード
    End Structure
End Module
