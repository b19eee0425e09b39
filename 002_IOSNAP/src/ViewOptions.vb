Option Strict On
''' <summary>
''' Holds number-display settings and builds .NET custom numeric format strings from them by
''' appending optional "#" digits to a base pattern, while Clone returns an independent copy whose
''' fields can be changed without touching the original.
''' </summary>
Public Class ViewOptions
    Implements ICloneable
    ''' <summary>
    ''' Count of optional digits added after GenFormBase; 0 leaves the base pattern unchanged.
    ''' </summary>
    Public decimalsGenForm As Integer = 0
    Public [fixed] As Boolean = False
    Public Hide0s As Boolean = False

    Public GenFormBase As String = "#,##0.00"
    Public CoeffFormatBase As String = "#,##0.000"
    Public decimalsCoeffForm As Integer = 0
    Public RoundFormatBase As String = "#,##0"


    Public ReadOnly Property getGeneralFormat As String
        Get
            ' Appends optional digits after the base's fixed decimals: 2 turns "#,##0.00" into
            ' "#,##0.00##", showing 2 to 4 decimals. A negative count throws
            ' ArgumentOutOfRangeException.
            Dim decimalstring As String = New String("#"c, decimalsGenForm)
            Dim result As String = GenFormBase & decimalstring
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same scheme on the coefficient base: 1 turns "#,##0.000" into "#,##0.000#", showing 3 to 4
    ''' decimals.
    ''' </summary>
    Public ReadOnly Property getCoefficientFormat As String
        Get
            Dim decimalstring As String = New String("#"c, decimalsCoeffForm)
            Dim result As String = CoeffFormatBase & decimalstring
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other two formats, this one has no digit count and returns the base as stored.
    ''' </summary>
    Public ReadOnly Property getRoundFormat As String
        Get
            Return RoundFormatBase
        End Get
    End Property

    ''' <summary>
    ''' Every field is a value type or an immutable string, so copying them one by one shares no
    ''' mutable state.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim cloned As New ViewOptions
        cloned.decimalsGenForm = Me.decimalsGenForm
        cloned.decimalsCoeffForm = Me.decimalsCoeffForm
        cloned.GenFormBase = Me.GenFormBase
        cloned.CoeffFormatBase = Me.CoeffFormatBase
        cloned.RoundFormatBase = Me.RoundFormatBase
        cloned.fixed = Me.fixed
        cloned.Hide0s = Me.Hide0s
        Return cloned
    End Function
End Class
