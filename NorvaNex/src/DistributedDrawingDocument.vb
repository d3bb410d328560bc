' Gathers, for a given main object in the document with id Module1.myDocId, each object listed in
' its ROBJ attribute, with that object's RDMN and RDWD values and its signed Y distance from the
' main object. It then repeats this for the object named by R3DN. The results go into a
' MagusaInfo3Direction, and nested state savers restore the active document and the current object
' that these steps change.
Imports Dravarel.MGDS

Friend Class DistributedDrawingDocument

    Public Shared Function GetCurFSHoleDiameter() As Double
        ' Attribute values are text, so the default 15 is passed as the string "15" and converted
        ' back to 15.0; a stored value that CDbl can't convert throws InvalidCastException.
        Return CDbl(HECad.GetAttributeOrDefault("RDHW", CStr(15.0R)))
    End Function

    ''' <summary>
    ''' Result of GetMagusa3DirectionInfo: the main object's RDMN and R3DL values, with MagusaMain
    ''' filled from the object itself and Magusa3D from its R3DN counterpart.
    ''' </summary>
    Public Class MagusaInfo3Direction
        ''' <summary>主梁の部材種類</summary>
        Public ReadOnly Property MainBeamType As String = ""
        ''' <summary>3Dの片側</summary>
        Public ReadOnly Property Left3D As String = ""
        ''' <summary>側面図での間隔寸法情報</summary>
        Public ReadOnly Property MagusaMain As New List(Of MagusaInfo)
        ''' <summary>3D図での間隔寸法情報</summary>
        Public ReadOnly Property Magusa3D As New List(Of MagusaInfo)

        Public Sub New(mainBeamType As String, left3D As String)
            _MainBeamType = mainBeamType
            _Left3D = left3D
        End Sub
        ''' <param name="beamType">部材種類</param>
        ''' <param name="webDirection">部材主方向</param>
        ''' <param name="distance">主ビームからの距離</param>
        Public Sub AddMagusaMain(beamType As String, webDirection As String, distance As Double)
            MagusaMain.Add(New MagusaInfo(beamType, webDirection, distance))
        End Sub
        ''' <param name="beamType">部材種類</param>
        ''' <param name="webDirection">部材主方向</param>
        ''' <param name="distance">主ビームからの距離</param>
        Public Sub AddMagusa3D(beamType As String, webDirection As String, distance As Double)
            Magusa3D.Add(New MagusaInfo(beamType, webDirection, distance))
        End Sub

        Public Class MagusaInfo
            Public ReadOnly Property BeamType As String = ""
            Public ReadOnly Property WebDirection As String = ""
            Public ReadOnly Property Distance As Double
            Public Sub New(beamType As String, webDirection As String, distance As Double)
                _BeamType = beamType
                _WebDirection = webDirection
                _Distance = distance
            End Sub
        End Class
    End Class

    Public Shared Function GetMagusa3DirectionInfo(mainFS As Cad.ObjPair) As MagusaInfo3Direction
        ' DocFind switches the active document, so this saver restores the previous one when the
        ' method leaves.
        Using New ActiveDocumentStateSaver()
            Cad.DocFind(False, Module1.myDocId)
            Cad.DocResynch()
            Using New CurrentPrimitiveStateSaver()
                Cad.CurObject(mainFS.llink, mainFS.vlink)
                Dim magusaInfo As New MagusaInfo3Direction(HECad.GetAttributeOrDefault("RDMN"), HECad.GetAttributeOrDefault("R3DL"))

                For Each magusaFS In Attributes.ListToObjPairs(HECad.GetAttributeOrDefault("ROBJ"))
                    Cad.CurObject(magusaFS.llink, magusaFS.vlink)
                    Dim magusaMnem = HECad.GetAttributeOrDefault("RDMN")
                    Dim webDirection = HECad.GetAttributeOrDefault("RDWD")
                    Dim distance = GetDistanceMagusa(mainFS, magusaFS)
                    magusaInfo.AddMagusaMain(magusaMnem, webDirection, distance)
                Next

                ' The loop left a linked object current, so the main object is selected again
                ' before R3DN is read from it.
                Cad.CurObject(mainFS.llink, mainFS.vlink)
                ' An InvalidCastException here ends only the 3D pass; the result is still
                ' returned, with Magusa3D holding whatever was added before it.
                Try
                    Dim mainFS3DOP = Attributes.ToObjPair(HECad.GetAttributeOrDefault("R3DN"))
                    Cad.CurObject(mainFS3DOP.llink, mainFS3DOP.vlink)
                    For Each magusaFS3D In Attributes.ListToObjPairs(HECad.GetAttributeOrDefault("ROBJ"))
                        Cad.CurObject(magusaFS3D.llink, magusaFS3D.vlink)
                        Dim magusaMnem = HECad.GetAttributeOrDefault("RDMN")
                        Dim webDirection = HECad.GetAttributeOrDefault("RDWD")
                        Dim distance = GetDistanceMagusa(mainFS3DOP, magusaFS3D)
                        magusaInfo.AddMagusa3D(magusaMnem, webDirection, distance)
                    Next
                Catch ex As InvalidCastException

                End Try

                Return magusaInfo
            End Using
        End Using
    End Function

    ''' <summary>main から magusa に向かう距離</summary>
    Private Shared Function GetDistanceMagusa(mainFS As Cad.ObjPair, magusaFS As Cad.ObjPair) As Double
        Using New CurrentObjectStateSaver()
            Cad.CurObject(mainFS.llink, mainFS.vlink)
            Dim m = GetCurFSCenterY()
            Cad.CurObject(magusaFS.llink, magusaFS.vlink)
            ' Positive when the linked object's centre has the larger Y; e.g. centres at 100 and
            ' 250 give 150.
            Return GetCurFSCenterY() - m
        End Using
    End Function

    ''' <summary>
    ''' Averages the Y of the first vertex of primitive 1 and of primitive 2 in the current object;
    ''' e.g. Y values of 40 and 60 give 50.
    ''' </summary>
    Private Shared Function GetCurFSCenterY() As Double
        Cad.CurPriLink(1) ' 一つ目の線分 (縦)
        Dim v = HECad.GetCurPriPt(1)
        Cad.CurPriLink(2) ' 二つ目の線（横）
        Dim h = HECad.GetCurPriPt(1)
        Return (v.y + h.y) / 2
    End Function


End Class
