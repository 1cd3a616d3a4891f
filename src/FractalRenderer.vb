''' <summary>
''' A history of parameter records (the String arrays that FractalForm.ExportParameters builds),
''' one per renderer family and one for the main window. It keeps at most its capacity of records,
''' dropping the oldest, and knows the current record for stepping back and forward.
''' </summary>
Friend Class FractalRenderer

    ''' <summary>
    ''' What the records hold: only parameters (the family histories) or parameters with the
    ''' rendered image (the main window's history).
    ''' </summary>
    Friend Enum ZoomMode
        Parameters = 0
        Images = 1
    End Enum

    Friend ReadOnly Mode As ZoomMode
    Private ReadOnly _capacity As Integer

    ''' <summary>
    ''' The records, oldest first.
    ''' </summary>
    Friend Items As String()() = New String()() {}

    ''' <summary>
    ''' Index of the current record in Items; -1 while there is none.
    ''' </summary>
    Friend CurrentIndex As Integer = -1

    Friend Sub New(ByVal mode As ZoomMode, ByVal capacity As Integer)
        Me.Mode = mode
        _capacity = capacity
    End Sub

    ''' <summary>
    ''' Appends a record and makes it the current one. When the history is full the oldest record
    ''' is dropped first.
    ''' </summary>
    Friend Sub AddRecord(ByVal record() As String)
        If Items.Length >= _capacity Then
            Items = Items.Skip(Items.Length - _capacity + 1).ToArray()
        End If
        ReDim Preserve Items(Items.Length)
        Items(Items.Length - 1) = record
        CurrentIndex = Items.Length - 1
    End Sub

    ''' <summary>
    ''' Sets the family's default record, the first one of the history. An empty history gets it as
    ''' its current record.
    ''' </summary>
    Friend Sub SetParameters(ByVal record() As String)
        If Items.Length = 0 Then
            AddRecord(record)
        Else
            Items(0) = record
        End If
    End Sub

    ''' <summary>
    ''' True when there is no record before the current one.
    ''' </summary>
    Friend ReadOnly Property AtLowerLimit As Boolean
        Get
            Return CurrentIndex <= 0
        End Get
    End Property

    ''' <summary>
    ''' True when there is no record after the current one.
    ''' </summary>
    Friend ReadOnly Property AtUpperLimit As Boolean
        Get
            Return CurrentIndex >= Items.Length - 1
        End Get
    End Property

End Class
