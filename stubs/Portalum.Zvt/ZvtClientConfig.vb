' Stand-in for the Portalum.Zvt library (ZVT client for card terminals): the client settings.

Public Enum Language
    German
End Enum

Public Enum ZvtEncoding
    CodePage437
End Enum

Public Class ZvtClientConfig
    ''' <summary>Terminal password, sent as 3 BCD bytes (at most 999999).</summary>
    Public Property Password As Integer
    ''' <summary>Language of the texts for status and result codes (this stand-in has German).</summary>
    Public Property Language As Language
    ''' <summary>Character set of the texts the terminal sends.</summary>
    Public Property Encoding As ZvtEncoding
End Class
