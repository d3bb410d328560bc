' Holds a fixed table of attribute mnemonics, each built with a name, the Number attribute type
' and a Japanese label, and lets callers read the table or define all its entries at once. The
' list is built once per instance and wrapped in a ReadOnlyCollection, so callers of Items cannot
' add, remove or replace entries. Define walks the list in declaration order, so each entry's own
' setup runs in that order.
Imports System.Collections.ObjectModel
Imports Dravarel.MGDS
Imports NorvaNex.HECad

Public Class Mnemonics
    ''' <summary>
    ''' All 41 entries pass AttributeType.Number and 1 as the third argument, and differ in name,
    ''' the two following numbers, label and last argument, where RDAnglePieceThickness passes
    ''' Nothing and the others pass "". RDST and RDSt are two separate entries whose names differ
    ''' only in letter case.
    ''' </summary>
    Private _Items As New ReadOnlyCollection(Of Mnemonic)(
       New Mnemonic() {
        New Mnemonic("RDAI", AttributeType.Number, 1, 1, 6, "合番", ""),
        New Mnemonic("RDCR", AttributeType.Number, 1, 0, 6, "ｸﾘｱﾗﾝｽ", ""),
        New Mnemonic("RDC2", AttributeType.Number, 1, 0, 6, "2孔ｸﾘｱﾗﾝｽ", ""),
        New Mnemonic("RDDR", AttributeType.Number, 1, 0, 6, "矢印方向", ""),
        New Mnemonic("RDPR", AttributeType.Number, 1, 0, 500, "加工履歴", ""),
        New Mnemonic("RDSL", AttributeType.Number, 1, 0, 10, "伸び", ""),
        New Mnemonic("RDNU", AttributeType.Number, 1, 0, 5, "本数", ""),
        New Mnemonic("RDSN", AttributeType.Number, 1, 0, 8, "通り名", ""),
        New Mnemonic("RDPA", AttributeType.Number, 1, 0, 7, "梱包番号", ""),
        New Mnemonic("RDWD", AttributeType.Number, 1, 0, 2, "ウェブ方向", ""),
        New Mnemonic("RDWL", AttributeType.Number, 1, 0, 2000, "加工位置１", ""),
        New Mnemonic("RDHL", AttributeType.Number, 1, 0, 2000, "加工位置２", ""),
        New Mnemonic("RDHH", AttributeType.Number, 1, 2, 3, "切孔高", ""),
        New Mnemonic("RDH2", AttributeType.Number, 1, 2, 3, "切孔高2", ""),
        New Mnemonic("RDHP", AttributeType.Number, 1, 0, 3, "縦孔ﾋﾟｯﾁ", ""),
        New Mnemonic("RDHR", AttributeType.Number, 1, 0, 3, "挟込ｸﾘｱ", ""),
        New Mnemonic("RDHA", AttributeType.Number, 1, 0, 2, "ﾋﾟｰｽﾍﾘｱｷ", ""),
        New Mnemonic("RDHT", AttributeType.Number, 1, 1, 3, "板ピース板厚", ""),
        New Mnemonic("RDAnglePieceThickness", AttributeType.Number, 1, 0, 5, "アングルピース板厚", Nothing),
        New Mnemonic("RURT", AttributeType.Number, 1, 0, 3, "裏ﾋﾟｰｽ板厚", ""),
        New Mnemonic("RDPT", AttributeType.Number, 1, 0, 20, "加工種類", ""),
        New Mnemonic("RDMN", AttributeType.Number, 1, 0, 20, "型鋼名", ""),
        New Mnemonic("RCN4", AttributeType.Number, 1, 0, 15, "工事名", ""),
        New Mnemonic("RDLG", AttributeType.Number, 1, 1, 8, "製品実長", ""),
        New Mnemonic("RDUW", AttributeType.Number, 1, 2, 7, "単重(kg/m)", ""),
        New Mnemonic("RDLD", AttributeType.Number, 1, 6, 15, "納期", ""),
        New Mnemonic("RDSM", AttributeType.Number, 1, 2, 6, "重量小計", ""),
        New Mnemonic("RDPI", AttributeType.Number, 1, 0, 40, "塗装", ""),
        New Mnemonic("RDWN", AttributeType.Number, 1, 0, 105, "溶接数", ""),
        New Mnemonic("RDHN", AttributeType.Number, 1, 0, 50, "孔数", ""),
        New Mnemonic("RDOD", AttributeType.Number, 1, 0, 4, "旧番通り名", ""),
        New Mnemonic("RDST", AttributeType.Number, 1, 1, 2000, "取合番号１", ""),
        New Mnemonic("RDSt", AttributeType.Number, 1, 1, 2000, "取合番号２", ""),
        New Mnemonic("RDWI", AttributeType.Number, 1, 0, 700, "加工位置３", ""),
        New Mnemonic("RDHI", AttributeType.Number, 1, 0, 700, "加工位置４", ""),
        New Mnemonic("RDHW", AttributeType.Number, 1, 1, 4, "孔径", ""),
        New Mnemonic("ROBJ", AttributeType.Number, 1, 0, 200, "合成", ""),
        New Mnemonic("RDYD", AttributeType.Number, 1, 0, 5, "若番方向", ""),
        New Mnemonic("RDLC", AttributeType.Number, 1, 0, 1, "胴縁向き", ""),
        New Mnemonic("R3DL", AttributeType.Number, 1, 0, 4, "3方向左奥", ""),
        New Mnemonic("R3DN", AttributeType.Number, 1, 0, 100, "3方向ﾘﾝｸ", "")
    })
    ''' <summary>
    ''' Returns the same wrapped collection on every call, so all callers share one list of the same
    ''' Mnemonic objects.
    ''' </summary>
    Public ReadOnly Property Items As ReadOnlyCollection(Of Mnemonic)
        Get
            Return _Items
        End Get
    End Property

    ''' <summary>
    ''' Nothing here records whether it has already run, so a second call runs each entry's Define
    ''' again.
    ''' </summary>
    Public Sub Define()
        For Each m In Items
            m.Define()
        Next
    End Sub

End Class
