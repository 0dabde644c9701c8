Namespace Secure.[Interface]

    ''' <summary>Rights of the current user for one secured area; a lower GroupLevel means more rights.</summary>
    Public Interface ISecurityPolicy
        ReadOnly Property GroupLevel As Integer
    End Interface

End Namespace
