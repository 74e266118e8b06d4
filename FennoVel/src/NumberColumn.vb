Namespace DataGridViewColumns
    ''' <summary>
    ''' A text column for numbers. A value typed in is clamped to MinValue..MaxValue when
    ''' MaxValue is above MinValue; text that is not a number is refused.
    ''' </summary>
    Public Class NumberColumn
        Inherits DataGridViewTextBoxColumn

        ''' <summary>
        ''' Both bounds start at 0, so Clamp leaves values unchanged until MaxValue is set above
        ''' MinValue.
        ''' </summary>
        Private _maxValue As Decimal
        Private _minValue As Decimal

        Public Sub New()
            CellTemplate = New NumberCell
        End Sub

        Public Property MaxValue As Decimal
            Get
                Return _maxValue
            End Get
            Set(value As Decimal)
                _maxValue = value
            End Set
        End Property

        Public Property MinValue As Decimal
            Get
                Return _minValue
            End Get
            Set(value As Decimal)
                _minValue = value
            End Set
        End Property

        ''' <summary>
        ''' The base Clone copies only the base column's properties, so the limits are copied here.
        ''' Without this, a cloned column would stop clamping.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim copy As NumberColumn = CType(MyBase.Clone(), NumberColumn)
            copy.MaxValue = _maxValue
            copy.MinValue = _minValue
            Return copy
        End Function

        ''' <summary>
        ''' The value is clamped only when the range is not empty. With MinValue 0 and MaxValue 200,
        ''' 250 gives 200 and -5 gives 0. With equal bounds, such as the default 0 and 0, the value
        ''' passes through as typed.
        ''' </summary>
        Public Function Clamp(ByVal value As Decimal) As Decimal
            If _maxValue > _minValue Then
                Return Math.Min(_maxValue, Math.Max(_minValue, value))
            End If
            Return value
        End Function
    End Class

    Public Class NumberCell
        Inherits DataGridViewTextBoxCell

        ''' <summary>
        ''' Declaring Decimal makes the grid store parsed cell values as Decimal, which is what the
        ''' owning grid's handlers convert back with CDec.
        ''' </summary>
        Public Overrides ReadOnly Property ValueType As Type
            Get
                Return GetType(Decimal)
            End Get
        End Property

        ''' <summary>
        ''' The grid reports the thrown FormatException through its DataError event instead of
        ''' storing the text.
        ''' </summary>
        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle,
                                                      formattedValueTypeConverter As ComponentModel.TypeConverter,
                                                      valueTypeConverter As ComponentModel.TypeConverter) As Object
            Dim value As Decimal
            ' Parsing uses the current culture. An empty or missing entry also fails here and is
            ' refused.
            If Not Decimal.TryParse(CStr(formattedValue), value) Then
                Throw New FormatException("Not a number: " & CStr(formattedValue))
            End If
            ' A cell whose column is not a NumberColumn returns the parsed number unclamped.
            Dim column As NumberColumn = TryCast(OwningColumn, NumberColumn)
            Return If(column Is Nothing, value, column.Clamp(value))
        End Function
    End Class
End Namespace
