''' <summary>
''' Holds one font index found in RTF text: the index value, the character offset where its digits
''' start, and how many digits there are. The constructor rejects a negative index, a negative
''' offset or a length below one, so each instance points at a non-empty run of text.
''' </summary>
Public Class CCCRTFFontReference

	Private m_intFontIndex As Integer = 0
	Private m_intFontRefIndexStartLocation As Integer = -1
	Private m_intFontRefIndexLength As Integer = 0

	Public Sub New(ByVal intFontIndex As Integer, ByVal intFontRefIndexStartLocation As Integer, ByVal intFontRefIndexLength As Integer)
		FENSALIXCheck.CheckCondition(intFontIndex >= 0, "'intFontIndex' must be at least '0'")
		FENSALIXCheck.CheckCondition(intFontRefIndexStartLocation >= 0, "'intFontRefIndexStartLocation' must be at least '0'")
		FENSALIXCheck.CheckCondition(intFontRefIndexLength >= 1, "'intFontRefIndexLength' must be at least '1'")
		m_intFontIndex = intFontIndex
		m_intFontRefIndexStartLocation = intFontRefIndexStartLocation
		m_intFontRefIndexLength = intFontRefIndexLength
	End Sub

	Public ReadOnly Property FontIndex() As Integer
		Get
			Return m_intFontIndex
		End Get
	End Property

	Public ReadOnly Property FontRefIndexStartLocation() As Integer
		Get
			Return m_intFontRefIndexStartLocation
		End Get
	End Property

	Public ReadOnly Property FontRefIndexLength() As Integer
		Get
			Return m_intFontRefIndexLength
		End Get
	End Property

End Class
