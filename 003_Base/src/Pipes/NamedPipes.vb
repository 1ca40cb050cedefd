' Identifies named pipes by enum member, numbered from zero in declaration order.
Namespace Pipes
Public Enum NamedPipes
    ApoTimer
    Fingerprint
    ApoMenu
    ApoTara
End Enum
End Namespace
