' Declares the TransLoad class; this declaration adds no members or behavior.
Imports QSSNETBase
Imports QSSNETBase.TELTANORGlobalsDeclaration

Public Class TransLoad

End Class
