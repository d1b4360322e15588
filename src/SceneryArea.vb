''' <summary>
''' Holds one area section read from scenery.cfg: its title, local path, layer priority, and active
''' and required flags. SceneryLibraryForm lists these objects directly and keeps IsActive and
''' Priority in step with check marks and row moves.
''' </summary>
Public Class SceneryArea

    ''' <summary>
    ''' Joins title and priority with two tabs, e.g. title "Base" and priority 5 give "Base", tab,
    ''' tab, "5"; an unset title leaves just the tabs and the number.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mTitle & vbTab & vbTab & mPriority
    End Function

    Private mPriority As Integer

    Public Property Priority() As Integer
        Get
            Return mPriority
        End Get
        Set(ByVal Value As Integer)
            mPriority = Value
        End Set
    End Property

    Private mTitle As String

    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal Value As String)
            mTitle = Value
        End Set
    End Property

    Private mLocalPath As String

    Public Property LocalPath() As String
        Get
            Return mLocalPath
        End Get
        Set(ByVal Value As String)
            mLocalPath = Value
        End Set
    End Property

    Private mActive As Boolean

    Public Property IsActive() As Boolean
        Get
            Return mActive
        End Get
        Set(ByVal Value As Boolean)
            mActive = Value
        End Set
    End Property

    Private mRequired As Boolean

    Public Property IsRequired() As Boolean
        Get
            Return mRequired
        End Get
        Set(ByVal Value As Boolean)
            mRequired = Value
        End Set
    End Property

End Class
