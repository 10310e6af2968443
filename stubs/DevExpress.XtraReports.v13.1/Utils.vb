' Stand-in for DevExpress 13.1 (DevExpress.Utils): PointFloat, the location of a report control.

Namespace DevExpress.Utils

    ''' <summary>A point with Single coordinates (report units), as report designers write it.</summary>
    <Serializable>
    Public Structure PointFloat

        Public Sub New(x As Single, y As Single)
            Me.X = x
            Me.Y = y
        End Sub

        Public Sub New(pt As System.Drawing.PointF)
            X = pt.X
            Y = pt.Y
        End Sub

        Public Property X As Single
        Public Property Y As Single

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return X = 0 AndAlso Y = 0
            End Get
        End Property

        Public Shared ReadOnly Empty As New PointFloat(0, 0)

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}", X, Y)
        End Function
    End Structure

End Namespace
