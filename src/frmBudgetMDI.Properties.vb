Partial Public Class frmBudgetMDI
    Inherits System.Windows.Forms.Form

#Region "Class level declarations"

#End Region

    ''' <summary>
    ''' With no As clause, the property and its setter value are typed Object, and the value is
    ''' converted when stored; setting "3" stores 3, while a non-numeric string throws
    ''' InvalidCastException.
    ''' </summary>
    Friend Property NewFormCount()
        Get
            Return mintNewFormCount
        End Get
        Set(ByVal value)
            mintNewFormCount = value
        End Set
    End Property

  ''' <summary>
  ''' Exposes the flag with no side effects.
  ''' </summary>
  Friend Property CancelFormClose() As Boolean
    Get
      Return mbCancelFormClose
    End Get
    Set(ByVal Value As Boolean)
      mbCancelFormClose = Value
    End Set
  End Property

End Class
