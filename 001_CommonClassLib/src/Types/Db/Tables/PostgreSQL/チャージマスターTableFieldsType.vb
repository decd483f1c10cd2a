' Defines one shared, read-only FieldType descriptor per column of the チャージマスター table and nothing
' else: there are no instance members and no methods. Each descriptor is built from a column-name
' string, a kind from FieldType.fieldTypes, two Boolean flags and a second name string. In this
' class the two strings are always identical. The DataSet subclasses in this namespace pass shared
' descriptors like these to GetValue and FieldValueType, so callers refer to a column through a
' field rather than by retyping its name. Shared initializers run once, the first time the class
' is used, so every caller sees the same instances.
Namespace Types.Db.Tables.PostgreSQL




''' <summary>
''' Only チャージID passes True for both flags; every other descriptor in this class passes False,
''' False.
''' </summary>
Public Class チャージマスターTableFieldsType
    Implements ITableFields

    ''' <summary>
    ''' チャージID is one of only three INTEGER columns, with F/Y and 稼働日数; every other numeric column
    ''' here is DECIMAL or DOUBLE.
    ''' </summary>
    Public Shared ReadOnly チャージID As New FieldType("チャージID", FieldType.fieldTypes._INTEGER, True,
                             True, "チャージID")

    ''' <summary>
    ''' VB identifiers cannot hold a slash or a space, so the field name swaps them for underscores:
    ''' "F/Y" becomes F_Y and "労務費 コスト" becomes 労務費_コスト. In PostgreSQL, such column names can only
    ''' be written in SQL as double-quoted identifiers.
    ''' </summary>
    Public Shared ReadOnly F_Y As New FieldType("F/Y", FieldType.fieldTypes._INTEGER, False,
                             False, "F/Y")

    Public Shared ReadOnly 稼働日数 As New FieldType("稼働日数", FieldType.fieldTypes._INTEGER, False,
                             False, "稼働日数")

    ''' <summary>
    ''' 労務費 starts a trio that the equipment columns below repeat: a DECIMAL base column, a DECIMAL
    ''' column with the コスト suffix and a DOUBLE column with the 稼働時間 suffix. Every 稼働時間 column in
    ''' this class is DOUBLE.
    ''' </summary>
    Public Shared ReadOnly 労務費 As New FieldType("労務費", FieldType.fieldTypes._DECIMAL, False,
                             False, "労務費")

    Public Shared ReadOnly 労務費_コスト As New FieldType("労務費 コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "労務費 コスト")

    Public Shared ReadOnly 労務費_稼働時間 As New FieldType("労務費 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "労務費 稼働時間")

    ''' <summary>
    ''' vivid, ug, magics, soupware/solidengine and rhino each repeat the three-column pattern of
    ''' 労務費. Adding another item of this kind therefore takes three descriptors whose strings differ
    ''' only by the suffix after the space.
    ''' </summary>
    Public Shared ReadOnly vivid As New FieldType("vivid", FieldType.fieldTypes._DECIMAL, False,
                             False, "vivid")

    Public Shared ReadOnly vivid_コスト As New FieldType("vivid コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "vivid コスト")

    Public Shared ReadOnly vivid_稼働時間 As New FieldType("vivid 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "vivid 稼働時間")

    Public Shared ReadOnly ug As New FieldType("ug", FieldType.fieldTypes._DECIMAL, False,
                             False, "ug")

    Public Shared ReadOnly ug_コスト As New FieldType("ug コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "ug コスト")

    Public Shared ReadOnly ug_稼働時間 As New FieldType("ug 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "ug 稼働時間")

    Public Shared ReadOnly magics As New FieldType("magics", FieldType.fieldTypes._DECIMAL, False,
                             False, "magics")

    Public Shared ReadOnly magics_コスト As New FieldType("magics コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "magics コスト")

    Public Shared ReadOnly magics_稼働時間 As New FieldType("magics 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "magics 稼働時間")

    ''' <summary>
    ''' The slash becomes an underscore in the field name. This descriptor is separate from
    ''' solidengine and 固定費_solidengine further down, which use different strings.
    ''' </summary>
    Public Shared ReadOnly soupware_solidengine As New FieldType("soupware/solidengine", FieldType.fieldTypes._DECIMAL, False,
                             False, "soupware/solidengine")

    Public Shared ReadOnly soupware_solidengine_コスト As New FieldType("soupware/solidengine コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "soupware/solidengine コスト")

    Public Shared ReadOnly soupware_solidengine_稼働時間 As New FieldType("soupware/solidengine 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "soupware/solidengine 稼働時間")

    Public Shared ReadOnly rhino As New FieldType("rhino", FieldType.fieldTypes._DECIMAL, False,
                             False, "rhino")

    Public Shared ReadOnly rhino_コスト As New FieldType("rhino コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "rhino コスト")

    Public Shared ReadOnly rhino_稼働時間 As New FieldType("rhino 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "rhino 稼働時間")

    Public Shared ReadOnly SOUPⅡ600GS As New FieldType("SOUPⅡ600GS", FieldType.fieldTypes._DECIMAL, False,
                             False, "SOUPⅡ600GS")

    Public Shared ReadOnly SOUPⅡ600GS_コスト As New FieldType("SOUPⅡ600GS コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "SOUPⅡ600GS コスト")

    Public Shared ReadOnly SOUPⅡ600GS_稼働時間 As New FieldType("SOUPⅡ600GS 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "SOUPⅡ600GS 稼働時間")

    Public Shared ReadOnly SOUPⅡ600GS_ロス係数 As New FieldType("SOUPⅡ600GS ロス係数", FieldType.fieldTypes._DOUBLE, False,
                             False, "SOUPⅡ600GS ロス係数")

    ''' <summary>
    ''' Both the space inside "SCS 8100" and the space before each suffix turn into underscores, so
    ''' "SCS 8100 コスト" becomes SCS_8100_コスト.
    ''' </summary>
    Public Shared ReadOnly SCS_8100 As New FieldType("SCS 8100", FieldType.fieldTypes._DECIMAL, False,
                             False, "SCS 8100")

    Public Shared ReadOnly SCS_8100_コスト As New FieldType("SCS 8100 コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "SCS 8100 コスト")

    Public Shared ReadOnly SCS_8100_稼働時間 As New FieldType("SCS 8100 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "SCS 8100 稼働時間")

    Public Shared ReadOnly SCS_8100_ロス係数 As New FieldType("SCS 8100 ロス係数", FieldType.fieldTypes._DOUBLE, False,
                             False, "SCS 8100 ロス係数")

    ''' <summary>
    ''' 真空注型機 returns to the plain three-column pattern, without a ロス係数 column.
    ''' </summary>
    Public Shared ReadOnly 真空注型機 As New FieldType("真空注型機", FieldType.fieldTypes._DECIMAL, False,
                             False, "真空注型機")

    Public Shared ReadOnly 真空注型機_コスト As New FieldType("真空注型機 コスト", FieldType.fieldTypes._DECIMAL, False,
                             False, "真空注型機 コスト")

    Public Shared ReadOnly 真空注型機_稼働時間 As New FieldType("真空注型機 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "真空注型機 稼働時間")

    ''' <summary>
    ''' The 集 group has five measures: 売上額, 人件費, 設備費, 稼働時間 and 資材外注費. Each appears as a base column
    ''' followed by 内 and 外 variants, fifteen columns in all. The three 稼働時間 columns are DOUBLE and
    ''' the other twelve are DECIMAL.
    ''' </summary>
    Public Shared ReadOnly 集_売上額 As New FieldType("集 売上額", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 売上額")

    Public Shared ReadOnly 集_売上額内 As New FieldType("集 売上額内", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 売上額内")

    Public Shared ReadOnly 集_売上額外 As New FieldType("集 売上額外", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 売上額外")

    Public Shared ReadOnly 集_人件費 As New FieldType("集 人件費", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 人件費")

    Public Shared ReadOnly 集_人件費内 As New FieldType("集 人件費内", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 人件費内")

    Public Shared ReadOnly 集_人件費外 As New FieldType("集 人件費外", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 人件費外")

    Public Shared ReadOnly 集_設備費 As New FieldType("集 設備費", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 設備費")

    Public Shared ReadOnly 集_設備費内 As New FieldType("集 設備費内", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 設備費内")

    Public Shared ReadOnly 集_設備費外 As New FieldType("集 設備費外", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 設備費外")

    Public Shared ReadOnly 集_稼働時間 As New FieldType("集 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "集 稼働時間")

    Public Shared ReadOnly 集_稼働時間内 As New FieldType("集 稼働時間内", FieldType.fieldTypes._DOUBLE, False,
                             False, "集 稼働時間内")

    Public Shared ReadOnly 集_稼働時間外 As New FieldType("集 稼働時間外", FieldType.fieldTypes._DOUBLE, False,
                             False, "集 稼働時間外")

    ''' <summary>
    ''' 集 資材外注費, like 集 人件費, 設備費 and 稼働時間, has a 予 counterpart below that lacks the 内 and 外
    ''' variants. Only 売上額 has its 予 split, and that split uses different words.
    ''' </summary>
    Public Shared ReadOnly 集_資材外注費 As New FieldType("集 資材外注費", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 資材外注費")

    Public Shared ReadOnly 集_資材外注費内 As New FieldType("集 資材外注費内", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 資材外注費内")

    Public Shared ReadOnly 集_資材外注費外 As New FieldType("集 資材外注費外", FieldType.fieldTypes._DECIMAL, False,
                             False, "集 資材外注費外")

    ''' <summary>
    ''' The 予 group follows no single pattern. 売上額 is split by the prefixed names 内製売上額 and 外注売上額,
    ''' while 一般管理費用, 減価償却費用 and 利益率 take 内 and 外 suffixes. The remaining measures stand alone.
    ''' </summary>
    Public Shared ReadOnly 予_売上額 As New FieldType("予 売上額", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 売上額")

    Public Shared ReadOnly 予_内製売上額 As New FieldType("予 内製売上額", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 内製売上額")

    Public Shared ReadOnly 予_外注売上額 As New FieldType("予 外注売上額", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 外注売上額")

    Public Shared ReadOnly 予_売上原価 As New FieldType("予 売上原価", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 売上原価")

    Public Shared ReadOnly 予_原材料費用 As New FieldType("予 原材料費用", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 原材料費用")

    Public Shared ReadOnly 予_外注費用 As New FieldType("予 外注費用", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 外注費用")

    Public Shared ReadOnly 予_一般管理費用 As New FieldType("予 一般管理費用", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 一般管理費用")

    Public Shared ReadOnly 予_一般管理費用内 As New FieldType("予 一般管理費用内", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 一般管理費用内")

    Public Shared ReadOnly 予_一般管理費用外 As New FieldType("予 一般管理費用外", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 一般管理費用外")

    Public Shared ReadOnly 予_減価償却費用 As New FieldType("予 減価償却費用", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 減価償却費用")

    Public Shared ReadOnly 予_減価償却費用内 As New FieldType("予 減価償却費用内", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 減価償却費用内")

    Public Shared ReadOnly 予_減価償却費用外 As New FieldType("予 減価償却費用外", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 減価償却費用外")

    ''' <summary>
    ''' In the 予 group, 法人税率, 経費率内, 経費率外, 稼働時間, 外注費比率 and the three 利益率 columns are DOUBLE; every
    ''' other 予 column is DECIMAL.
    ''' </summary>
    Public Shared ReadOnly 予_法人税率 As New FieldType("予 法人税率", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 法人税率")

    Public Shared ReadOnly 予_借入金返済金額 As New FieldType("予 借入金返済金額", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 借入金返済金額")

    Public Shared ReadOnly 予_間接変動費 As New FieldType("予 間接変動費", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 間接変動費")

    Public Shared ReadOnly 予_直接出金 As New FieldType("予 直接出金", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 直接出金")

    Public Shared ReadOnly 予_資材外注費 As New FieldType("予 資材外注費", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 資材外注費")

    Public Shared ReadOnly 予_間接出金 As New FieldType("予 間接出金", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 間接出金")

    Public Shared ReadOnly 予_人件費 As New FieldType("予 人件費", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 人件費")

    Public Shared ReadOnly 予_設備費 As New FieldType("予 設備費", FieldType.fieldTypes._DECIMAL, False,
                             False, "予 設備費")

    ''' <summary>
    ''' 経費率 exists only in its 内 and 外 forms; there is no plain 予 経費率 descriptor to read or write.
    ''' </summary>
    Public Shared ReadOnly 予_経費率内 As New FieldType("予 経費率内", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 経費率内")

    Public Shared ReadOnly 予_経費率外 As New FieldType("予 経費率外", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 経費率外")

    Public Shared ReadOnly 予_稼働時間 As New FieldType("予 稼働時間", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 稼働時間")

    Public Shared ReadOnly 予_外注費比率 As New FieldType("予 外注費比率", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 外注費比率")

    Public Shared ReadOnly 予_利益率 As New FieldType("予 利益率", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 利益率")

    ''' <summary>
    ''' Of the 予 measures that have a base column plus 内 and 外 variants, 利益率 is the only DOUBLE one.
    ''' </summary>
    Public Shared ReadOnly 予_利益率内 As New FieldType("予 利益率内", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 利益率内")

    Public Shared ReadOnly 予_利益率外 As New FieldType("予 利益率外", FieldType.fieldTypes._DOUBLE, False,
                             False, "予 利益率外")

    ''' <summary>
    ''' The two date pairs, 集計開始日 and 集計終了日 and the same names with a trailing 2, are the only
    ''' TIMESTAMP descriptors in the class.
    ''' </summary>
    Public Shared ReadOnly 集計開始日 As New FieldType("集計開始日", FieldType.fieldTypes._TIMESTAMP, False,
                             False, "集計開始日")

    Public Shared ReadOnly 集計終了日 As New FieldType("集計終了日", FieldType.fieldTypes._TIMESTAMP, False,
                             False, "集計終了日")

    Public Shared ReadOnly 集計開始日2 As New FieldType("集計開始日2", FieldType.fieldTypes._TIMESTAMP, False,
                             False, "集計開始日2")

    Public Shared ReadOnly 集計終了日2 As New FieldType("集計終了日2", FieldType.fieldTypes._TIMESTAMP, False,
                             False, "集計終了日2")

    ''' <summary>
    ''' memo is the only CHARACTER column here, and 集計使用 is the only BOOLEAN one.
    ''' </summary>
    Public Shared ReadOnly memo As New FieldType("memo", FieldType.fieldTypes._CHARACTER, False,
                             False, "memo")

    Public Shared ReadOnly 集計使用 As New FieldType("集計使用", FieldType.fieldTypes._BOOLEAN, False,
                             False, "集計使用")

    ''' <summary>
    ''' From here on, each item has just two DECIMAL columns: the item itself and a 固定費 column. That
    ''' string puts 固定費 and a space before the item name, the reverse of the コスト suffix used above.
    ''' None of these items has a 稼働時間 column.
    ''' </summary>
    Public Shared ReadOnly 成形研削盤 As New FieldType("成形研削盤", FieldType.fieldTypes._DECIMAL, False,
                             False, "成形研削盤")

    Public Shared ReadOnly 固定費_成形研削盤 As New FieldType("固定費 成形研削盤", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 成形研削盤")

    Public Shared ReadOnly 汎用フライス盤 As New FieldType("汎用フライス盤", FieldType.fieldTypes._DECIMAL, False,
                             False, "汎用フライス盤")

    Public Shared ReadOnly 固定費_汎用フライス盤 As New FieldType("固定費 汎用フライス盤", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 汎用フライス盤")

    Public Shared ReadOnly 射出成形機 As New FieldType("射出成形機", FieldType.fieldTypes._DECIMAL, False,
                             False, "射出成形機")

    Public Shared ReadOnly 固定費_射出成形機 As New FieldType("固定費 射出成形機", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 射出成形機")

    Public Shared ReadOnly その他汎用機 As New FieldType("その他汎用機", FieldType.fieldTypes._DECIMAL, False,
                             False, "その他汎用機")

    Public Shared ReadOnly 固定費_その他汎用機 As New FieldType("固定費 その他汎用機", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 その他汎用機")

    Public Shared ReadOnly solidengine As New FieldType("solidengine", FieldType.fieldTypes._DECIMAL, False,
                             False, "solidengine")

    Public Shared ReadOnly 固定費_solidengine As New FieldType("固定費 solidengine", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 solidengine")

    ''' <summary>
    ''' ｆｆ here is two full-width letters in the field name and in both strings; replacing them with
    ''' ASCII ff would give a different identifier and different strings.
    ''' </summary>
    Public Shared ReadOnly ｆｆcam As New FieldType("ｆｆcam", FieldType.fieldTypes._DECIMAL, False,
                             False, "ｆｆcam")

    Public Shared ReadOnly 固定費_ｆｆcam As New FieldType("固定費 ｆｆcam", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 ｆｆcam")

    Public Shared ReadOnly nasuka As New FieldType("nasuka", FieldType.fieldTypes._DECIMAL, False,
                             False, "nasuka")

    Public Shared ReadOnly 固定費_nasuka As New FieldType("固定費 nasuka", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 nasuka")

    ''' <summary>
    ''' V33, EDGE3 and U32i follow the same base-plus-固定費 pairing; the digits belong to each name
    ''' string with no separator, so only the 固定費 prefix adds a space.
    ''' </summary>
    Public Shared ReadOnly V33 As New FieldType("V33", FieldType.fieldTypes._DECIMAL, False,
                             False, "V33")

    Public Shared ReadOnly 固定費_V33 As New FieldType("固定費 V33", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 V33")

    Public Shared ReadOnly EDGE3 As New FieldType("EDGE3", FieldType.fieldTypes._DECIMAL, False,
                             False, "EDGE3")

    Public Shared ReadOnly 固定費_EDGE3 As New FieldType("固定費 EDGE3", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 EDGE3")

    Public Shared ReadOnly U32i As New FieldType("U32i", FieldType.fieldTypes._DECIMAL, False,
                             False, "U32i")

    Public Shared ReadOnly 固定費_U32i As New FieldType("固定費 U32i", FieldType.fieldTypes._DECIMAL, False,
                             False, "固定費 U32i")


End Class

End Namespace
