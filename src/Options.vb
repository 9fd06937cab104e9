''' <summary>
''' Holds application options with defaults of TimeInterval 5, empty paths and both flags off. Each
''' property wraps a private field; only Playsound's setter touches another field.
''' </summary>
Public Class Options
    ''' <summary>
    ''' A public parameterless constructor meets a New constraint such as Configbase's.
    ''' </summary>
    Sub New()

    End Sub
    Private _TimeInterval As Integer = 5
    Private _ApplicationPath As String = String.Empty
    Private _ExecuteOnStartUp As Boolean = False
    Private _PlaySound As Boolean = False
    Private _WavFile As String = String.Empty

    Property WavFile() As String
        Get
            Return _WavFile
        End Get
        Set(ByVal value As String)
            _WavFile = value
        End Set
    End Property


    Property TimeInterval() As Integer
        Get
            Return _TimeInterval
        End Get
        Set(ByVal value As Integer)
            _TimeInterval = value
        End Set
    End Property



    Property ApplicationPath() As String
        Get
            Return _ApplicationPath
        End Get
        Set(ByVal value As String)
            _ApplicationPath = value
        End Set
    End Property


    Property ExecuteOnStartUp() As Boolean
        Get
            Return _ExecuteOnStartUp
        End Get
        Set(ByVal value As Boolean)
            _ExecuteOnStartUp = value
        End Set
    End Property
    Property Playsound() As Boolean
        Get
            Return _PlaySound
        End Get
        Set(ByVal value As Boolean)
            ' Turning sound off empties WavFile; when properties are filled by reflection, as in
            ' Configbase.ReadSettings, a False Playsound applied after WavFile clears it, so the
            ' result depends on property order.
            _PlaySound = value

            'ClearSound if this is false
            If Not _PlaySound Then
                _WavFile = String.Empty
            End If
        End Set
    End Property

End Class
