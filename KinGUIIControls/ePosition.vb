''' <summary>
''' Pathway positions of the compartments. Code sorts by it (A0 first) and XmlSerializer stores
''' the member names, so neither order nor names may change.
''' </summary>
Public Enum ePosition
    NotDefined
    EmptyObj
    A0
    A1
    A2
    A3
    B1
    B2
    B3
    C1
    C2
    C3
    D1
    D2
    D3
    Sink
End Enum
