''' <summary>
''' Holds one offer as a whole-number price, condition and quantity text, a screen name, a
''' fractional star rating and a rating total as text. Each property only stores and returns its
''' private field, with no validation.
''' </summary>
Public Class Offers

#Region " Variables "

    ''' <summary>
    ''' Long holds only whole numbers. An implicit conversion from a fractional value rounds halves
    ''' to even, so 12.5 is stored as 12.
    ''' </summary>
    Private iPrice As Long
    Private sCondition, sQty As String
    Private sScreenName As String
    ''' <summary>
    ''' Double, so fractional ratings such as 4.5 are kept.
    ''' </summary>
    Private sStarRating As Double
    Private sTotalRating As String

#End Region

#Region " Properties "

    Public Property Price() As Long
        Get
            Return iPrice
        End Get
        Set(ByVal value As Long)
            iPrice = value
        End Set
    End Property

    Public Property Condition() As String
        Get
            Return sCondition
        End Get
        Set(ByVal value As String)
            sCondition = value
        End Set
    End Property

    Public Property Qty() As String
        Get
            Return sQty
        End Get
        Set(ByVal value As String)
            sQty = value
        End Set
    End Property

    Public Property ScreenName() As String
        Get
            Return sScreenName
        End Get
        Set(ByVal value As String)
            sScreenName = value
        End Set
    End Property

    Public Property StarRating() As Double
        Get
            Return sStarRating
        End Get
        Set(ByVal value As Double)
            sStarRating = value
        End Set
    End Property

    Public Property TotalRating() As String
        Get
            Return sTotalRating
        End Get
        Set(ByVal value As String)
            sTotalRating = value
        End Set
    End Property

#End Region

End Class
