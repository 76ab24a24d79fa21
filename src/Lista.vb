' Holds a code and a description along with a display color and an enabled flag, all read and
' written through plain properties with no validation.
Imports System.Drawing

Public Class Lista

    Private mCod As String
    Private mDesc As String
    Private mColor As System.Drawing.Color
    Private mEnabled As Boolean

    Public Sub New(ByVal cod As String, ByVal desc As String)
        mCod = cod
        mDesc = desc
        ' New entries start with the system control color and enabled, so callers only set these
        ' when they need other values.
        mColor = SystemColors.Control
        mEnabled = True
    End Sub

    Public Property codigo() As String
        Get
            Return mCod
        End Get
        Set(ByVal Value As String)
            ' Any string is stored as given, including Nothing.
            mCod = Value
        End Set
    End Property

    Public Property desc() As String
        Get
            Return mDesc
        End Get
        Set(ByVal Value As String)
            mDesc = Value
        End Set
    End Property

    Public Property color() As System.Drawing.Color
        Get
            Return mColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mColor = Value
        End Set
    End Property

    Public Property enable() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            mEnabled = Value
        End Set
    End Property
End Class
