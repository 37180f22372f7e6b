' Declares a delegate type for callbacks that return a GenericMenuItem.
Namespace MenuSpace
    Public Delegate Function DefaultMenuDelegate() As GenericMenuItem
End Namespace
