' Stands in for the namespaces Bunifu and BunifuAnimatorNS of the Bunifu UI WinForms library:
' the code only imports them, so each holds one small Friend type to make it exist.
Namespace Bunifu
    Friend Module NamespaceBunifu
    End Module
End Namespace

Namespace BunifuAnimatorNS
    Friend Module NamespaceBunifuAnimator
    End Module
End Namespace
