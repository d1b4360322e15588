''' <summary>
''' Plain data holder for a placeable object: a name, a GUID string, an image file path and an
''' integer category, each stored as set with no checks. Its name is its display text and is what
''' ObjPlacement.ToString returns.
''' </summary>
Public Class PlacedObject

    Public Overrides Function ToString() As String
        Return mstrName
    End Function

    Private mstrName As String

    Public Property Name() As String
        Get
            Return mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property

    Private mstrGUID As String

    Public Property GUID() As String
        Get
            Return mstrGUID
        End Get
        Set(ByVal Value As String)
            mstrGUID = Value
        End Set
    End Property

    Private mstrImageFile As String

    Public Property ImageFile() As String
        Get
            Return mstrImageFile
        End Get
        Set(ByVal Value As String)
            mstrImageFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted, since no range is enforced here.
    ''' </summary>
    Private mintCategory As Integer

    Public Property Category() As Integer
        Get
            Return mintCategory
        End Get
        Set(ByVal Value As Integer)
            mintCategory = Value
        End Set
    End Property

End Class
