''' <summary>
''' Pairs a displayed string with an integer value and a URL for one ComboBox or ListBox entry;
''' constructors given fewer arguments leave the rest at their defaults of empty string and zero.
''' </summary>
Public Class ComboListBoxItem

  Private _DisplayValue As String = ""
  Private _ItemValue As Integer = 0
  Private _URL As String = ""

  Public Sub New()
  End Sub

  Public Sub New(ByVal DisplayValue As String)
    _DisplayValue = DisplayValue
  End Sub

  Public Sub New(ByVal DisplayValue As String,
                 ByVal ItemValue As Integer)
    _DisplayValue = DisplayValue
    _ItemValue = ItemValue
  End Sub

  Public Sub New(ByVal DisplayValue As String,
                 ByVal ItemValue As Integer,
                 ByVal URL As String)
    _DisplayValue = DisplayValue
    _ItemValue = ItemValue
    _URL = URL
  End Sub

  Public Property DisplayValue() As String
    Get
      Return _DisplayValue
    End Get
    Set(value As String)
      _DisplayValue = value
    End Set
  End Property

  Public Property ItemValue() As Integer
    Get
      Return _ItemValue
    End Get
    Set(value As Integer)
      _ItemValue = value
    End Set
  End Property

  Public Property URL() As String
    Get
      Return _URL
    End Get
    Set(value As String)
      _URL = value
    End Set
  End Property

  ''' <summary>
  ''' List controls call each item's ToString to get its text, so the entry appears as its
  ''' DisplayValue.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return _DisplayValue
  End Function

End Class
