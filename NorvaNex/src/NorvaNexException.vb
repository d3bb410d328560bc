' Defines the program's base exception and a derived one that can carry an ObjPair link; both
' offer the usual message, inner-exception and serialization constructors, the last used when an
' instance is rebuilt from serialized data.
Imports Dravarel.MGDS.Cad

<Serializable>
Public Class NorvaNexException
    Inherits Exception

    ' 一般的な例外の作成を支援するコンストラクタ

    ' 引数を持たない既定のコンストラクタ
    Public Sub New()
    MyBase.New
    End Sub

    ' メッセージを指定して例外を作成するコンストラクタ
    Public Sub New(ByVal message As String)
    MyBase.New(message)
    End Sub

    ' メッセージと内部例外を指定して例外を作成するコンストラクタ
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
    MyBase.New(message, innerException)
    End Sub

    ' シリアル化された例外の逆シリアル化をサポートするためのコンストラクタ
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
    End Sub

End Class

<Serializable>
Friend Class InvalidObjectLinkException
    Inherits NorvaNexException

    ''' <summary>
    '''  オブジェクトのリンク情報
    ''' </summary>
    Public ReadOnly Property Link As ObjPair

    ''' <summary>
    ''' Private, so code outside the class can't create this exception with neither a message nor a
    ''' link.
    ''' </summary>
    Private Sub New()
    End Sub

    ' メッセージを指定して例外を作成するコンストラクタ
    Public Sub New(ByVal message As String)
    MyBase.New(message)
    End Sub

    ' メッセージと内部例外を指定して例外を作成するコンストラクタ
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
    MyBase.New(message, innerException)
    End Sub

    ' シリアル化された例外の逆シリアル化をサポートするためのコンストラクタ
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Only this constructor sets Link, writing the backing field because the property is
    ''' read-only; it chains implicitly to the base parameterless constructor, so Message is the
    ''' default text, and the message-based constructors leave Link as Nothing.
    ''' </summary>
    Public Sub New(objPair As ObjPair)
        _Link = objPair
    End Sub

    ' オブジェクトのリンク情報が不適切であることを表す例外
End Class
