' Keeps the program's table of steel section names and unit weights, answers lookups by name, and
' stores the table as a UTF-8 CSV file in the user's documents folder. Load has to run before any
' lookup, because the collection starts as Nothing. It reads through the nested MaterialsFile and,
' if reading fails and the user cancels the retry prompt, falls back to a built-in table assembled
' by the shared Add methods. Find and both GetUnitWeightOrDefault overloads search whatever
' collection Load installed, and Save writes that same collection back with its own retry prompt.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class Materials
    ''' <summary>
    '''   型鋼データのコレクションを取得します。
    ''' </summary>
    Public ReadOnly Property Collection As ICollection(Of Material)
        Get
            ' Returns the live collection, not a copy, so entries added or removed through it are
            ' what Find searches and what Save writes; it is Nothing until Load has run.
            Return _collection
        End Get
    End Property
    ''' <summary>
    ''' Load replaces this as a whole, either with the rows read from the file or with the built-in
    ''' defaults; nothing assigns it at construction.
    ''' </summary>
    Private _collection As ICollection(Of Material)

    ''' <summary>
    '''   型鋼データを指定された型鋼名で検索し取得します。
    ''' </summary>
    Public Function Find(beamType As String) As Material
        ' Searches in collection order for the first entry whose name equals beamType and returns
        ' Nothing when none matches, so with duplicate names the earlier entry wins. VB string
        ' equality treats Nothing and an empty string as equal, so a Nothing argument matches an
        ' entry with an empty name. Called before Load, FirstOrDefault receives a Nothing source
        ' and throws.
        Return _collection.FirstOrDefault(Function(m) beamType = m.BeamType)
    End Function

    ''' <summary>
    '''   指定された型鋼名に対応する単位重量(kg/m)を返します。
    '''   型名が見つからない場合、既定値を返します。
    ''' </summary>
    ''' <param name="beamType">単位重量を取得する型鋼名</param>
    ''' <param name="default">既定値</param>
    Public Function GetUnitWeightOrDefault(beamType As String, _
                                           Optional ByVal [default] As Double = 0R) As Double
        ' Delegates to Find, so the same first-match and Load-first rules apply; for example, with
        ' the built-in table "H-100x50x5x7" gives 9.3, while an unknown name gives [default].
        Dim m As Material = Find(beamType)
        If m IsNot Nothing Then
            Return m.UnitWeight
        End If
        ' A stored weight equal to the default can't be told apart from a missing name here; Find
        ' returns Nothing for a miss and so does tell the two apart.
        Return [default]
    End Function

    ''' <summary>
    '''   指定された型鋼名に対応する単位重量(kg/m)を返します。
    '''   型名が見つからない場合0が返されます。
    ''' </summary>
    Public Function GetUnitWeightOrDefault(beamType As String) As Double
        ' A one-argument call binds to this overload rather than the one with the optional
        ' parameter, because VB prefers a candidate that needs no omitted optional arguments;
        ' passing 0 explicitly keeps the two results identical.
        Return GetUnitWeightOrDefault(beamType, 0R)
    End Function

    ''' <summary>
    '''   既定の型鋼データのコレクションを返します。
    ''' </summary>
    Private Shared Function DefaultMaterialCollection() As ICollection(Of Material)
        ' A new list is built on each call, so each fallback in Load gets its own entries rather
        ' than a shared instance.
        Dim retVal As New List(Of Material)

        ' Families are appended in this fixed order and Find scans in that order, so the sequence
        ' would matter only if two families produced the same name.
        Add2cb(retVal)
        Add2cc(retVal)
        Add2cw(retVal)
        Add2kc(retVal)
        Add2L(retVal)
        Add2mc(retVal)
        AddC(retVal)
        AddH(retVal)
        AddK(retVal)
        AddKC(retVal)
        AddL(retVal)
        AddMC(retVal)
        AddV(retVal)

        ' Load assigns this list directly to the collection, so a later Save writes these defaults
        ' out to the file.
        Return retVal
    End Function

    ''' <summary>
    ''' Each weight here is twice that of the C entry whose first dimension and thickness agree and
    ''' whose second dimension is half, e.g. 2CB-100x100x2.3 at 8.12 against C-100x50x20x2.3 at
    ''' 4.06, or 2CB-75x90x2.3 at 6.5 against C-75x45x15x2.3 at 3.25.
    ''' </summary>
    Private Shared Sub Add2cb(ByVal m As ICollection(Of Material))
        m.Add(New Material("2CB-60x60x1.6", 3.26))
        m.Add(New Material("2CB-60x60x2.3", 4.5))
        m.Add(New Material("2CB-75x90x2.3", 6.5))
        m.Add(New Material("2CB-100x100x1.6", 5.76))
        m.Add(New Material("2CB-100x100x2.3", 8.12))
        m.Add(New Material("2CB-100x100x3.2", 11.0))
        m.Add(New Material("2CB-120x120x2.3", 9.56))
        m.Add(New Material("2CB-120x120x3.2", 13.02))
        m.Add(New Material("2CB-125x100x2.3", 9.02))
        m.Add(New Material("2CB-125x100x3.2", 12.26))
        m.Add(New Material("2CB-150x150x3.2", 16.02))
        m.Add(New Material("2CB-150x150x4.5", 22.6))
    End Sub

    ''' <summary>
    ''' Same sizes and weights as the 2CB list under another prefix, plus 2CC-150x130x3.2 at 15.02,
    ''' which is twice C-150x65x20x3.2 at 7.51.
    ''' </summary>
    Private Shared Sub Add2cc(ByVal m As ICollection(Of Material))
        m.Add(New Material("2CC-60x60x1.6", 3.26))
        m.Add(New Material("2CC-60x60x2.3", 4.5))
        m.Add(New Material("2CC-75x90x2.3", 6.5))
        m.Add(New Material("2CC-100x100x1.6", 5.76))
        m.Add(New Material("2CC-100x100x2.3", 8.12))
        m.Add(New Material("2CC-100x100x3.2", 11.0))
        m.Add(New Material("2CC-120x120x2.3", 9.56))
        m.Add(New Material("2CC-120x120x3.2", 13.02))
        m.Add(New Material("2CC-125x100x2.3", 9.02))
        m.Add(New Material("2CC-125x100x3.2", 12.26))
        m.Add(New Material("2CC-150x130x3.2", 15.02))
        m.Add(New Material("2CC-150x150x3.2", 16.02))
        m.Add(New Material("2CC-150x150x4.5", 22.6))
    End Sub

    ''' <summary>
    ''' Names that differ only in the second dimension often share one weight, e.g. 2CW-60x64x1.6,
    ''' 2CW-60x66x1.6 and 2CW-60x69x1.6 all give 3.26, while 2CW-150x134x3.2 gives 15.02 and
    ''' 2CW-150x154x3.2 gives 16.02.
    ''' </summary>
    Private Shared Sub Add2cw(ByVal m As ICollection(Of Material))
        m.Add(New Material("2CW-60x64x1.6", 3.26))
        m.Add(New Material("2CW-60x64x2.3", 4.5))
        m.Add(New Material("2CW-60x66x1.6", 3.26))
        m.Add(New Material("2CW-60x66x2.3", 4.5))
        m.Add(New Material("2CW-60x69x1.6", 3.26))
        m.Add(New Material("2CW-60x69x2.3", 4.5))
        m.Add(New Material("2CW-75x94x1.6", 4.64))
        m.Add(New Material("2CW-75x94x2.3", 6.5))
        m.Add(New Material("2CW-75x96x1.6", 4.64))
        m.Add(New Material("2CW-75x96x2.3", 6.5))
        m.Add(New Material("2CW-75x99x1.6", 4.64))
        m.Add(New Material("2CW-75x99x2.3", 6.5))
        m.Add(New Material("2CW-75x102x1.6", 4.64))
        m.Add(New Material("2CW-75x102x2.3", 6.5))
        m.Add(New Material("2CW-100x104x1.6", 5.76))
        m.Add(New Material("2CW-100x104x2.3", 8.12))
        m.Add(New Material("2CW-100x104x3.2", 11.0))
        m.Add(New Material("2CW-100x106x1.6", 5.76))
        m.Add(New Material("2CW-100x106x2.3", 8.12))
        m.Add(New Material("2CW-100x106x3.2", 11.0))
        m.Add(New Material("2CW-100x109x1.6", 5.76))
        m.Add(New Material("2CW-100x109x2.3", 8.12))
        m.Add(New Material("2CW-100x109x3.2", 11.0))
        m.Add(New Material("2CW-120x124x2.3", 9.56))
        m.Add(New Material("2CW-120x124x3.2", 13.02))
        m.Add(New Material("2CW-120x126x2.3", 9.56))
        m.Add(New Material("2CW-120x126x3.2", 13.02))
        m.Add(New Material("2CW-120x129x2.3", 9.56))
        m.Add(New Material("2CW-120x129x3.2", 13.02))
        m.Add(New Material("2CW-125x104x2.3", 9.02))
        m.Add(New Material("2CW-125x104x3.2", 12.26))
        m.Add(New Material("2CW-125x106x2.3", 9.02))
        m.Add(New Material("2CW-125x106x3.2", 12.26))
        m.Add(New Material("2CW-125x109x2.3", 9.02))
        m.Add(New Material("2CW-125x109x3.2", 12.26))
        m.Add(New Material("2CW-150x134x3.2", 15.02))
        m.Add(New Material("2CW-150x136x3.2", 15.02))
        m.Add(New Material("2CW-150x139x3.2", 15.02))
        m.Add(New Material("2CW-150x154x3.2", 16.02))
        m.Add(New Material("2CW-150x154x4.5", 22.6))
        m.Add(New Material("2CW-150x156x3.2", 16.02))
        m.Add(New Material("2CW-150x156x4.5", 22.6))
        m.Add(New Material("2CW-150x159x3.2", 16.02))
        m.Add(New Material("2CW-150x159x4.5", 22.6))
    End Sub

    ''' <summary>
    ''' Each weight is twice a KC entry: 6.22 and 8.52 against KC-100x40x2.3 at 3.11 and
    ''' KC-100x40x3.2 at 4.26, and 6.94 and 9.52 against KC-100x50x2.3 at 3.47 and KC-100x50x3.2 at
    ''' 4.76.
    ''' </summary>
    Private Shared Sub Add2kc(ByVal m As ICollection(Of Material))
        m.Add(New Material("2KC-100x86x2.3", 6.22))
        m.Add(New Material("2KC-100x86x3.2", 8.52))
        m.Add(New Material("2KC-100x106x2.3", 6.94))
        m.Add(New Material("2KC-100x106x3.2", 9.52))
    End Sub

    ''' <summary>
    ''' Each of these 28 names mirrors an L entry at exactly twice its weight, e.g. 2L-20x20x3 at
    ''' 1.77 against L-20x20x3 at 0.885; thicknesses within a size are not in order (90x90x10 before
    ''' 90x90x7), which does not affect Find because it matches by name, not position.
    ''' </summary>
    Private Shared Sub Add2L(ByVal m As ICollection(Of Material))
        m.Add(New Material("2L-20x20x3", 1.77))
        m.Add(New Material("2L-25x25x3", 2.24))
        m.Add(New Material("2L-30x30x3", 2.72))
        m.Add(New Material("2L-30x30x5", 4.32))
        m.Add(New Material("2L-40x40x3", 3.66))
        m.Add(New Material("2L-40x40x5", 5.9))
        m.Add(New Material("2L-50x50x4", 6.12))
        m.Add(New Material("2L-50x50x6", 8.86))
        m.Add(New Material("2L-65x65x6", 11.82))
        m.Add(New Material("2L-65x65x8", 15.32))
        m.Add(New Material("2L-75x75x6", 13.7))
        m.Add(New Material("2L-75x75x9", 19.92))
        ' The integer literal 26 widens to Double for the constructor, as the other whole-number
        ' weights in these lists do.
        m.Add(New Material("2L-78x75x12", 26))
        m.Add(New Material("2L-90x90x10", 26.6))
        m.Add(New Material("2L-90x90x13", 34))
        m.Add(New Material("2L-90x90x7", 19.18))
        m.Add(New Material("2L-100x100x10", 29.8))
        m.Add(New Material("2L-100x100x13", 38.2))
        m.Add(New Material("2L-100x100x7", 21.4))
        m.Add(New Material("2L-130x130x12", 46.8))
        m.Add(New Material("2L-130x130x15", 57.6))
        m.Add(New Material("2L-130x130x9", 35.8))
        m.Add(New Material("2L-150x150x12", 54.6))
        m.Add(New Material("2L-150x150x15", 67.2))
        m.Add(New Material("2L-150x150x19", 83.8))
        m.Add(New Material("2L-200x200x15", 90.6))
        m.Add(New Material("2L-200x200x20", 119.4))
        m.Add(New Material("2L-200x200x25", 147.2))
    End Sub

    ''' <summary>
    ''' Both weights are twice the matching MC entry: 13.84 against MC-75x40x5 at 6.92, and 18.72
    ''' against MC-100x50x5 at 9.36.
    ''' </summary>
    Private Shared Sub Add2mc(ByVal m As ICollection(Of Material))
        m.Add(New Material("2MC-75x86x5", 13.84))
        m.Add(New Material("2MC-100x106x5", 18.72))
    End Sub

    ''' <summary>
    ''' Single sections whose weights the 2CB, 2CC and 2CW lists double; these names carry four
    ''' dimensions where those carry three, e.g. C-60x30x10x1.6 at 1.63 pairs with 2CB-60x60x1.6 at
    ''' 3.26.
    ''' </summary>
    Private Shared Sub AddC(ByVal m As ICollection(Of Material))
        m.Add(New Material("C-60x30x10x1.6", 1.63))
        m.Add(New Material("C-60x30x10x2.3", 2.25))
        m.Add(New Material("C-75x45x15x1.6", 2.32))
        m.Add(New Material("C-75x45x15x2.3", 3.25))
        m.Add(New Material("C-100x50x20x1.6", 2.88))
        m.Add(New Material("C-100x50x20x2.3", 4.06))
        m.Add(New Material("C-100x50x20x3.2", 5.5))
        m.Add(New Material("C-120x60x20x2.3", 4.78))
        m.Add(New Material("C-120x60x20x3.2", 6.51))
        m.Add(New Material("C-125x50x20x2.3", 4.51))
        m.Add(New Material("C-125x50x20x3.2", 6.13))
        m.Add(New Material("C-150x50x20x3.2", 6.76))
        m.Add(New Material("C-150x65x20x3.2", 7.51))
        m.Add(New Material("C-150x75x20x3.2", 8.01))
        m.Add(New Material("C-150x75x20x4.5", 11.3))
        m.Add(New Material("C-200x75x20x3.2", 9.52))
        m.Add(New Material("C-200x75x20x4.5", 13.1))
        m.Add(New Material("C-250x75x20x4.5", 14.9))
    End Sub

    ''' <summary>
    ''' Several different names share a weight, e.g. H-300x305x15x15, H-304x301x11x17 and
    ''' H-338x351x13x13 all give 106, so only the name tells entries apart; whole-number weights
    ''' such as 14 widen from Integer literals to Double.
    ''' </summary>
    Private Shared Sub AddH(ByVal m As ICollection(Of Material))
        m.Add(New Material("H-100x50x5x7", 9.3))
        m.Add(New Material("H-100x100x6x8", 17.2))
        m.Add(New Material("H-125x60x6x8", 13.2))
        m.Add(New Material("H-125x125x6.5x9", 23.8))
        m.Add(New Material("H-148x100x6x9", 21.1))
        m.Add(New Material("H-150x75x5x7", 14))
        m.Add(New Material("H-150x150x7x10", 31.5))
        m.Add(New Material("H-175x90x5x8", 18.1))
        m.Add(New Material("H-175x175x7.5x11", 40.2))
        m.Add(New Material("H-194x150x6x9", 30.6))
        m.Add(New Material("H-198x99x4.5x7", 18.2))
        m.Add(New Material("H-200x100x5.5x8", 21.3))
        m.Add(New Material("H-200x200x8x12", 49.9))
        m.Add(New Material("H-200x204x12x12", 56.2))
        m.Add(New Material("H-244x175x7x11", 44.1))
        m.Add(New Material("H-244x252x11x11", 64.4))
        m.Add(New Material("H-248x124x5x8", 25.7))
        m.Add(New Material("H-250x125x6x9", 29.6))
        m.Add(New Material("H-250x250x9x14", 72.4))
        m.Add(New Material("H-250x255x14x14", 82.2))
        m.Add(New Material("H-294x200x8x12", 56.8))
        m.Add(New Material("H-294x302x12x12", 84.5))
        m.Add(New Material("H-298x149x5.5x8", 32))
        m.Add(New Material("H-300x150x6.5x9", 36.7))
        m.Add(New Material("H-300x300x10x15", 94))
        m.Add(New Material("H-300x305x15x15", 106))
        m.Add(New Material("H-304x301x11x17", 106))
        m.Add(New Material("H-338x351x13x13", 106))
        m.Add(New Material("H-340x250x9x14", 79.7))
        m.Add(New Material("H-344x348x10x16", 115))
        m.Add(New Material("H-344x354x16x16", 131))
        m.Add(New Material("H-346x174x6x9", 41.4))
        m.Add(New Material("H-350x175x7x11", 49.6))
        m.Add(New Material("H-350x350x12x19", 137))
        m.Add(New Material("H-350x357x19x19", 156))
        m.Add(New Material("H-356x352x14x22", 159))
        m.Add(New Material("H-388x402x15x15", 140))
        m.Add(New Material("H-390x300x10x16", 107))
        m.Add(New Material("H-394x398x11x18", 147))
        m.Add(New Material("H-394x405x18x18", 168))
        m.Add(New Material("H-396x199x7x11", 56.6))
        m.Add(New Material("H-400x200x8x13", 66))
        m.Add(New Material("H-400x400x13x21", 172))
        m.Add(New Material("H-400x408x21x21", 197))
        m.Add(New Material("H-414x405x18x28", 232))
        m.Add(New Material("H-428x407x20x35", 283))
        m.Add(New Material("H-440x300x11x18", 124))
        m.Add(New Material("H-446x199x8x12", 66.2))
        m.Add(New Material("H-450x200x9x14", 76))
        m.Add(New Material("H-458x417x30x50", 415))
        m.Add(New Material("H-482x300x11x15", 114))
        m.Add(New Material("H-488x300x11x18", 128))
        m.Add(New Material("H-496x199x9x14", 79.5))
        m.Add(New Material("H-498x432x45x70", 605))
        m.Add(New Material("H-500x200x10x16", 89.6))
        m.Add(New Material("H-506x201x11x19", 103))
        m.Add(New Material("H-582x300x12x17", 137))
        m.Add(New Material("H-588x300x12x20", 151))
        m.Add(New Material("H-594x302x14x23", 175))
        m.Add(New Material("H-596x199x10x16", 94.6))
        m.Add(New Material("H-600x200x11x17", 106))
        m.Add(New Material("H-606x201x12x20", 120))
        m.Add(New Material("H-692x300x13x20", 168))
        m.Add(New Material("H-700x300x13x24", 185))
        m.Add(New Material("H-708x302x15x28", 215))
        m.Add(New Material("H-792x300x14x22", 191))
        m.Add(New Material("H-800x300x14x26", 210))
        m.Add(New Material("H-808x302x16x30", 241))
        m.Add(New Material("H-890x299x15x23", 213))
        m.Add(New Material("H-900x300x16x28", 243))
        m.Add(New Material("H-912x302x18x34", 286))
        m.Add(New Material("H-918x303x19x37", 307))
    End Sub

    ''' <summary>
    ''' Weights repeat across sizes, e.g. K-60x60x2.3 and K-75x45x2.3 both give 4.06, and
    ''' K-125x125x3.2 and K-150x100x3.2 both give 12.0.
    ''' </summary>
    Private Shared Sub AddK(ByVal m As ICollection(Of Material))
        m.Add(New Material("K-20x50x1.6", 1.63))
        m.Add(New Material("K-30x30x2.3", 2.03))
        m.Add(New Material("K-30x30x3.2", 2.75))
        m.Add(New Material("K-30x60x1.6", 2.13))
        m.Add(New Material("K-30x60x2.3", 2.98))
        m.Add(New Material("K-40x40x2.3", 2.75))
        m.Add(New Material("K-40x40x3.2", 3.58))
        m.Add(New Material("K-50x50x1.6", 2.38))
        m.Add(New Material("K-50x50x2.3", 3.34))
        m.Add(New Material("K-50x50x3.2", 4.5))
        m.Add(New Material("K-60x60x1.6", 2.88))
        m.Add(New Material("K-60x60x2.3", 4.06))
        m.Add(New Material("K-60x60x3.2", 5.5))
        m.Add(New Material("K-75x45x2.3", 4.06))
        m.Add(New Material("K-75x45x3.2", 5.5))
        m.Add(New Material("K-75x75x2.3", 5.14))
        m.Add(New Material("K-75x75x3.2", 7.01))
        m.Add(New Material("K-90x90x3.2", 8.77))
        m.Add(New Material("K-100x50x1.6", 3.64))
        m.Add(New Material("K-100x50x2.3", 5.14))
        m.Add(New Material("K-100x50x3.2", 7.01))
        m.Add(New Material("K-100x100x2.3", 6.95))
        m.Add(New Material("K-100x100x3.2", 9.52))
        m.Add(New Material("K-100x100x4.5", 13.1))
        m.Add(New Material("K-100x100x6.0", 17.0))
        m.Add(New Material("K-125x125x3.2", 12.0))
        m.Add(New Material("K-125x75x2.3", 6.95))
        m.Add(New Material("K-125x75x3.2", 9.52))
        m.Add(New Material("K-125x75x4.5", 13.1))
        m.Add(New Material("K-150x75x3.2", 10.8))
        m.Add(New Material("K-150x100x3.2", 12.0))
        m.Add(New Material("K-150x150x4.5", 20.1))
    End Sub

    ''' <summary>
    ''' Holds the single-section weights that the 2KC list doubles, e.g. KC-100x50x2.3 at 3.47
    ''' against 2KC-100x106x2.3 at 6.94.
    ''' </summary>
    Private Shared Sub AddKC(ByVal m As ICollection(Of Material))
        m.Add(New Material("KC-40x20x1.6", 0.94))
        m.Add(New Material("KC-40x20x2.3", 1.31))
        m.Add(New Material("KC-60x30x1.6", 1.44))
        m.Add(New Material("KC-60x30x2.3", 2.03))
        m.Add(New Material("KC-80x40x2.3", 2.75))
        m.Add(New Material("KC-100x40x2.3", 3.11))
        m.Add(New Material("KC-100x40x3.2", 4.26))
        m.Add(New Material("KC-100x50x2.3", 3.47))
        m.Add(New Material("KC-100x50x3.2", 4.76))
        m.Add(New Material("KC-120x40x3.2", 4.76))
        m.Add(New Material("KC-150x50x3.2", 6.02))
        m.Add(New Material("KC-150x50x4.0", 7.44))
        m.Add(New Material("KC-150x50x4.5", 8.31))
        m.Add(New Material("KC-150x75x4.0", 9.0))
        m.Add(New Material("KC-150x75x4.5", 10.1))
        m.Add(New Material("KC-200x50x3.2", 7.27))
        m.Add(New Material("KC-200x50x4.0", 9.0))
        m.Add(New Material("KC-200x50x4.5", 10.1))
        m.Add(New Material("KC-200x75x4.0", 10.6))
        m.Add(New Material("KC-200x75x4.5", 11.8))
        m.Add(New Material("KC-250x50x4.0", 10.6))
        m.Add(New Material("KC-250x50x4.5", 11.8))
        m.Add(New Material("KC-250x75x4.0", 12.1))
        m.Add(New Material("KC-250x75x4.5", 13.6))
        m.Add(New Material("KC-250x75x6.0", 17.9))
        m.Add(New Material("KC-300x50x4.0", 12.1))
        m.Add(New Material("KC-300x50x4.5", 13.6))
        m.Add(New Material("KC-350x50x4.0", 13.7))
        m.Add(New Material("KC-350x50x4.5", 15.4))
    End Sub

    ''' <summary>
    ''' L-90x90x7 sits ahead of L-78x75x12 here and in the 2L list, so these entries are not sorted
    ''' by size.
    ''' </summary>
    Private Shared Sub AddL(ByVal m As ICollection(Of Material))
        m.Add(New Material("L-20x20x3", 0.885))
        m.Add(New Material("L-25x25x3", 1.12))
        m.Add(New Material("L-30x30x3", 1.36))
        m.Add(New Material("L-30x30x5", 2.16))
        m.Add(New Material("L-40x40x3", 1.83))
        m.Add(New Material("L-40x40x5", 2.95))
        m.Add(New Material("L-50x50x4", 3.06))
        m.Add(New Material("L-50x50x6", 4.43))
        m.Add(New Material("L-65x65x6", 5.91))
        m.Add(New Material("L-65x65x8", 7.66))
        m.Add(New Material("L-75x75x6", 6.85))
        m.Add(New Material("L-75x75x9", 9.96))
        m.Add(New Material("L-90x90x7", 9.59))
        m.Add(New Material("L-78x75x12", 13.0))
        m.Add(New Material("L-90x90x10", 13.3))
        m.Add(New Material("L-90x90x13", 17.0))
        m.Add(New Material("L-100x100x10", 14.9))
        m.Add(New Material("L-100x100x13", 19.1))
        m.Add(New Material("L-100x100x7", 10.7))
        m.Add(New Material("L-130x130x12", 23.4))
        m.Add(New Material("L-130x130x15", 28.8))
        m.Add(New Material("L-130x130x9", 17.9))
        m.Add(New Material("L-150x150x12", 27.3))
        m.Add(New Material("L-150x150x15", 33.6))
        m.Add(New Material("L-150x150x19", 41.9))
        m.Add(New Material("L-200x200x15", 45.3))
        m.Add(New Material("L-200x200x20", 59.7))
        m.Add(New Material("L-200x200x25", 73.6))
    End Sub

    ''' <summary>
    ''' Not sorted by thickness within a height, e.g. MC-250x90x11 comes before MC-250x90x9; since
    ''' Find matches by name, the order has no effect on results.
    ''' </summary>
    Private Shared Sub AddMC(ByVal m As ICollection(Of Material))
        m.Add(New Material("MC-75x40x5", 6.92))
        m.Add(New Material("MC-100x50x5", 9.36))
        m.Add(New Material("MC-125x65x6", 13.4))
        m.Add(New Material("MC-150x75x6.5", 18.6))
        m.Add(New Material("MC-150x75x9", 24.0))
        m.Add(New Material("MC-180x75x7", 21.4))
        m.Add(New Material("MC-200x80x7.5", 24.6))
        m.Add(New Material("MC-200x90x8", 30.3))
        m.Add(New Material("MC-250x90x11", 40.2))
        m.Add(New Material("MC-250x90x9", 34.6))
        m.Add(New Material("MC-300x90x10", 43.8))
        m.Add(New Material("MC-300x90x12", 48.6))
        m.Add(New Material("MC-300x90x9", 38.1))
        m.Add(New Material("MC-380x100x10.5", 54.5))
        m.Add(New Material("MC-380x100x13", 67.3))
    End Sub

    ''' <summary>
    ''' Names carry two dimensions only, and the 0.222 for V-6x6 is the smallest weight in the
    ''' built-in table.
    ''' </summary>
    Private Shared Sub AddV(ByVal m As ICollection(Of Material))
        m.Add(New Material("V-6x6", 0.222))
        m.Add(New Material("V-9x9", 0.499))
        m.Add(New Material("V-13x13", 1.04))
        m.Add(New Material("V-16x16", 1.58))
        m.Add(New Material("V-19x19", 2.23))
        m.Add(New Material("V-22x22", 2.98))
        m.Add(New Material("V-25x25", 3.85))
    End Sub

    ''' <summary>
    ''' Holds a file path and text encoding fixed at construction; each Load or Save opens its own
    ''' stream and builds its own Csv over MaterialMapping, and any exception from opening, reading
    ''' or writing reaches the caller after Using has closed the stream.
    ''' </summary>
    Private Class MaterialsFile
        Private ReadOnly _path As String
        Private ReadOnly _encoding As Encoding

        Friend Sub New(path As String, encoding As Encoding)
            _path = path
            _encoding = encoding
        End Sub

        ''' <summary>
        ''' Returns whatever collection Csv.Read produces from the whole file; Materials.Load
        ''' installs it only if this call completes.
        ''' </summary>
        Friend Function Load() As ICollection(Of Material)
            Dim retVal As ICollection(Of Material)
            ' When the file is absent, StreamReader throws FileNotFoundException, which is an
            ' IOException, so Materials.Load offers its retry prompt on a first run with no file.
            Using reader As New StreamReader(_path, _encoding)
                Dim tm As New Csv(Of Material)(New MaterialMapping)
                retVal = tm.Read(reader)
            End Using
            Return retVal
        End Function

        ''' <summary>
        ''' Writes the given collection in full through the same mapping used for reading, so a
        ''' saved file can be loaded back by Load.
        ''' </summary>
        Friend Sub Save(materials As ICollection(Of Material))
            ' Append is False, so the file is truncated and rewritten rather than extended;
            ' Encoding.UTF8 writes a byte order mark, which the StreamReader in Load recognises.
            Using writer As New StreamWriter(_path, False, _encoding)
                Dim tm As New Csv(Of Material)(New MaterialMapping)
                tm.Write(writer, materials)
            End Using
        End Sub
    End Class
    ''' <summary>
    '''   型鋼情報ファイルパスを取得します。
    ''' </summary>
    Private Shared Function MaterialsFilePath() As String
        ' Personal resolves to the user's documents folder, so the table lives in materials.csv
        ' there; this runs once, when the file field is initialised.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "materials.csv")
    End Function

    ''' <summary>
    '''   型鋼情報ファイルの読み込みを行います。
    ''' </summary>
    Public Sub Load()
        ' Set to None on a successful read and otherwise holds the last prompt answer; both the
        ' loop condition and the fallback test below read it.
        Dim dr As DialogResult

        Do
            Try
                ' Assigning only after Load returns means a failed read leaves any earlier
                ' collection untouched until the fallback.
                _collection = file.Load()
                dr = DialogResult.None
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
                ' Only IOException and its subclasses (a missing file among them) and access
                ' denial reach this prompt; any other exception leaves Load at once with the
                ' collection unchanged. Retry repeats the read, and Cancel, which closing the
                ' dialog also returns, ends the loop.
                dr = MessageBox.Show( _
                    $"{ex.Message}

鋼材情報ファイルの読み込みに失敗しました。
もう一度、鋼材情報ファイルを読み込みますか？

「再試行」を押すと、ファイルの読み込みを再試行します。
「キャンセル」を押すと、ファイルの読み込みをキャンセルしデフォルトのデータを使用します。
", "normebex", _
                    MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning)
            End Try
        Loop While dr = DialogResult.Retry

        ' DialogResult.None is 0 and Cancel is 2, so this numeric test is true only when the loop
        ' ended on Cancel; a successful read leaves dr at None and keeps the data from the file.
        If dr Then
            ' Replaces the collection with a fresh built-in table without writing it to disk; the
            ' file changes only when Save is called.
            _collection = DefaultMaterialCollection()
        End If

    End Sub

    ''' <summary>
    ''' An instance field initialiser, run when a Materials object is constructed even though it
    ''' appears after Load, so the path and encoding stay fixed for the life of the object.
    ''' </summary>
    Private ReadOnly file As New MaterialsFile(MaterialsFilePath(), Encoding.UTF8)

    ''' <summary>
    '''   型鋼情報ファイルの書き込みを行います。
    ''' </summary>
    Public Sub Save()
        ' Set to None after a successful write and otherwise to the prompt answer, and the loop
        ' repeats only while it is Retry.
        Dim dr As DialogResult

        Do
            ' Cleared at the start of each pass so that a failure from an earlier attempt cannot
            ' trigger another prompt after a retry succeeds.
            Dim [error] As Exception = Nothing
            Try
                ' Writes whatever the collection holds at this moment, including changes made
                ' through the Collection property since Load.
                file.Save(_collection)
                dr = DialogResult.None
            Catch ex As UnauthorizedAccessException
                ' Both handled exception types lead to the same prompt below; any other exception
                ' from writing leaves Save at once without a prompt.
                [error] = ex
            Catch ex As IO.IOException
                [error] = ex
            End Try

            If [error] IsNot Nothing Then
                ' Cancel, including closing the dialog, ends the loop, and Save then returns
                ' normally without raising, so callers get no signal that the write failed.
                dr = MessageBox.Show( _
                    $"{[error].Message}

鋼材情報ファイルの書き込みに失敗しました。
もう一度、鋼材情報ファイルを書き込みますか？

「再試行」を押すと、ファイルの書き込みを再試行します。
「キャンセル」を押すと、ファイルの書き込みをキャンセルしプログラムを終了します。
", "normebex", _
                    MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning)
            End If
        Loop While dr = DialogResult.Retry
    End Sub
End Class
