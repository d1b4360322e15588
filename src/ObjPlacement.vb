''' <summary>
''' Holds one placement of a PlacedObject. Latitude, longitude, altitude, bank, pitch, heading,
''' scale and LOD are kept as strings exactly as set, with no parsing or range checks, alongside an
''' IsAGL flag. The placement displays itself by the referenced object's name, so ObjRef must be set
''' before ToString is called.
''' </summary>
Public Class ObjPlacement

    ''' <summary>
    ''' Reads Name through mObjRef, so an unset ObjRef raises NullReferenceException here, while a
    ''' set ObjRef with no Name yields Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mObjRef.Name
    End Function

    ''' <summary>
    ''' Coordinates and angles are stored as plain text, so callers must parse or format them, and
    ''' an empty or non-numeric value is stored as it is.
    ''' </summary>
    Private mstrLat As String

    Private mIsAGL As Boolean

    Public Property IsAGL() As Boolean
        Get
            Return mIsAGL
        End Get
        Set(ByVal Value As Boolean)
            mIsAGL = Value
        End Set
    End Property

    Public Property Lat() As String
        Get
            Return mstrLat
        End Get
        Set(ByVal Value As String)
            mstrLat = Value
        End Set
    End Property

    Private mstrLon As String

    Public Property Lon() As String
        Get
            Return mstrLon
        End Get
        Set(ByVal Value As String)
            mstrLon = Value
        End Set
    End Property

    Private mstrAlt As String

    Public Property Altitude() As String
        Get
            Return mstrAlt
        End Get
        Set(ByVal Value As String)
            mstrAlt = Value
        End Set
    End Property

    Private mstrBank As String

    Public Property Bank() As String
        Get
            Return mstrBank
        End Get
        Set(ByVal Value As String)
            mstrBank = Value
        End Set
    End Property

    Private mstrPitch As String

    Public Property Pitch() As String
        Get
            Return mstrPitch
        End Get
        Set(ByVal Value As String)
            mstrPitch = Value
        End Set
    End Property

    Private mstrHeading As String

    Public Property Heading() As String
        Get
            Return mstrHeading
        End Get
        Set(ByVal Value As String)
            mstrHeading = Value
        End Set
    End Property

    Private mstrScale As String

    Public Property Scale() As String
        Get
            Return mstrScale
        End Get
        Set(ByVal Value As String)
            mstrScale = Value
        End Set
    End Property

    Private mstrLOD As String

    Public Property LOD() As String
        Get
            Return mstrLOD
        End Get
        Set(ByVal Value As String)
            mstrLOD = Value
        End Set
    End Property

    ''' <summary>
    ''' ToString depends on this reference, and the placed object's name, GUID, image and category
    ''' are reached only through it.
    ''' </summary>
    Private mObjRef As PlacedObject

    Public Property ObjRef() As PlacedObject
        Get
            Return mObjRef
        End Get
        Set(ByVal Value As PlacedObject)
            mObjRef = Value
        End Set
    End Property

End Class
