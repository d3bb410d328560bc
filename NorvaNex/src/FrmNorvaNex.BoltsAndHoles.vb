' Computes a bolt total for the current CAD object and stores it as the "RDHN" attribute. Assort
' gathers pieces with CountPiece, sorts them by their text, checks that order against
' SelList.Items, and keeps distinct pieces whose process type is in useBoltTypes. It adds that
' list's bolts to those of every object paired under the "ROBJ" attribute. Holes count one per
' piece, or two for a two-hole plate; for "K" or "2CB" materials, through-holes are taken out of
' that count and reported separately.
Imports Dravarel.MGDS.Cad

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    Private Shared Function SortByListBox(Of T)(enumerable As IEnumerable(Of T)) As IEnumerable(Of T)
        Using lb = New ListBox With {.Sorted = True}
            For Each m In enumerable
                lb.Items.Add(m)
            Next
            Return lb.Items.Cast(Of T)
        End Using
    End Function

    ''' <summary>
    ''' Two lists match only when their lengths are equal and each piece's ToString equals the item
    ''' at the same index by ordinal comparison.
    ''' </summary>
    Private Shared Function IsSame(fsList As List(Of Assorting.AssortingFS), items As ListBox.ObjectCollection) As Boolean
        If fsList.Count <> items.Count Then
            Return False
        End If
        For i = 0 To fsList.Count - 1
            If Not fsList(i).ToString.Equals(DirectCast(items(i), String), StringComparison.Ordinal) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Stops counting with an exception instead of using a piece list that disagrees with SelList.
    ''' </summary>
    Private Shared Sub ListTest(fsList As List(Of Assorting.AssortingFS), items As ListBox.ObjectCollection)
        If IsSame(fsList, items) Then
            Return
        End If
        Throw New InvalidOperationException("fsListとSelList.Itemsの内容が異なる")
    End Sub

    Private Shared Function CountHole(fsList As List(Of Assorting.AssortingFS)) As Integer
        ' Example: [plain, two-hole plate, plain] gives 1 + 2 + 1 = 4.
        Return fsList.Aggregate(0, Function(n, fs) n + If(fs.Is2HolePlate, 2, 1))
    End Function

    Private Shared Function IsKOr2cb(materialName As String) As Boolean
        Return {"K", "2CB"}.Any(Function(s) materialName.StartsWith(s))
    End Function

    Private Shared Function GetMaterialName(fsList As List(Of Assorting.AssortingFS)) As String
        If fsList.Count <= 0 Then
            Return String.Empty
        End If
        ' The material is the second colon-separated field of the first piece's ObjectName.
        Dim ss = fsList.Item(0).ObjectName.Split(":"c)
        If ss.Length <= 1 Then
            Return String.Empty
        End If
        Return ss(1)
    End Function

    Private Shared Function GetThroughHole(fsList As List(Of Assorting.AssortingFS)) As Integer
        Dim sumTHs = 0
        ' Each pair of an outer piece (Y > 0) and an inner piece that IsThroughHole accepts adds 2
        ' for a two-hole outer plate, else 1.
        For Each outerFS In fsList.Where(Function(fs) fs.Y > 0.0)
            For Each innerFS In fsList.Where(Function(fs) Not (fs.Y > 0.0))
                If Not IsThroughHole(outerFS, innerFS) Then
                    Continue For
                End If
                sumTHs += If(outerFS.Is2HolePlate, 2, 1)
            Next
        Next
        Return sumTHs
    End Function

    Private Shared Function GetSelfBolts(fsList As List(Of Assorting.AssortingFS)) As Bolts
        Dim rdh = CountHole(fsList)
        Dim materialName = GetMaterialName(fsList)
        If IsKOr2cb(materialName) Then
            Dim th = GetThroughHole(fsList)
            ' A through-hole uses two counted holes. Example: four single-hole pieces with one
            ' match give 4 − 2 = 2, so the result is Bolts(2, 1).
            rdh -= th * 2
            Return New Bolts(rdh, th)
        Else
            Return New Bolts(rdh, 0)
        End If
    End Function

    Private Function GetMagusaBolts() As Bolts
        ' CurObject changes the current object on each pass, so the loop runs inside the saver
        ' scope.
        Using New CurrentObjectStateSaver()
            Dim _sumBolts As Bolts = Nothing
            For Each magusa In Attributes.ListToObjPairs(HECad.GetAttributeOrDefault("ROBJ", ""))
                HECad.CurObject(magusa)
                SelList.Items.Clear()
                Dim fsList = SortByListBox(CountPiece()).ToList
                ListTest(fsList, SelList.Items)
                SelList.Items.Clear()
                _sumBolts += GetSelfBolts(fsList.Where(Function(fs) useBoltTypes.Contains(fs.Process.Type)).Distinct.ToList)
            Next
            Return _sumBolts
        End Using
    End Function

    Private Function GetBolts(fsList As List(Of Assorting.AssortingFS)) As Bolts
        Return GetSelfBolts(fsList) + GetMagusaBolts()
    End Function

    Private Sub Assort()
        SelList.Items.Clear()
        Dim fsList = CountPiece()
        Dim sortedList = SortByListBox(fsList).ToList
        ListTest(sortedList, SelList.Items)
        DecodeProcess()
        ' Filtering on Process.Type comes after DecodeProcess.
        fsList = sortedList.Where(Function(fs) useBoltTypes.Contains(fs.Process.Type)).Distinct.ToList
        Dim totalBolts = GetBolts(fsList)
        AttVal("RDHN", totalBolts.ToString)
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
