''' <summary>
''' Exposes an apply action, plus a flag and event tracking whether applying is currently allowed.
''' </summary>
Public Interface IAppliable

    Event CanApplyChanged()

    Sub Apply()

    ReadOnly Property CanApply() As Boolean

End Interface
