Public Class ResourceInfo

#Region "Constants"
       ' The Class Name
	Private Const CLASSNAME As String = "InteractionInfo"

#End Region

#Region "Member Attributes"
       ' Define the required members
	Private _type As String
	Private _value As String

#End Region

#Region "Properties"
	' The type of the param.  ( Numerical / String / Constant ).
	Public Property [Type]() As String
		Get
			Return _type
		End Get
		Set(ByVal Value As String)
			_type = Value
		End Set
	End Property

	' The value of the param.
	Public Property Value() As String
		Get
			Return _value
		End Get
		Set(ByVal Value As String)
			_value = Value
		End Set
	End Property

#End Region

End Class
