''' <summary>
''' Holds a start and end position as 64-bit values, plus an optional text Number. Start and Finish
''' expose the bounds as 32-bit values, converting through CLngInt on read and CIntLng on write.
''' Start64 and Finish64 read and write the stored values directly. The parameterless constructor
''' leaves both bounds at zero and Number as Nothing, while the other constructor defaults Number to
''' an empty string.
''' </summary>
Public Class clsGap
    Dim clsStart As Long, clsEnd As Long
    Dim clsNumber As String

    Public Sub New(ByVal Start As Long, ByVal Finish As Long, Optional ByVal Number As String = "")
        clsStart = Start
        clsEnd = Finish
        clsNumber = Number
    End Sub

    Public Sub New()

    End Sub

    Public Property Start() As Int32
        Get
            Return CLngInt(clsStart)
        End Get
        Set(ByVal Value As Int32)
            clsStart = CIntLng(Value)
        End Set
    End Property

    Public Property Start64() As Int64
        Get
            Return clsStart
        End Get
        Set(ByVal Value As Int64)
            clsStart = Value
        End Set
    End Property

    Public Property Finish() As Int32
        Get
            Return CLngInt(clsEnd)
        End Get
        Set(ByVal Value As Int32)
            clsEnd = CIntLng(Value)
        End Set
    End Property


    Public Property Finish64() As Int64
        Get
            Return clsEnd
        End Get
        Set(ByVal Value As Int64)
            clsEnd = Value
        End Set
    End Property

    Public Property Number() As String
        Get
            Return clsNumber
        End Get
        Set(ByVal Value As String)
            clsNumber = Value
        End Set
    End Property
End Class
