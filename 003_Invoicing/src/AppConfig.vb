Option Strict Off
Option Explicit On
Partial Module AppConfig
    '-----------------------------------------------------------------------------------------------------------------------
    Public o1App As AppStr
    Public Features As FncStr
    Public Find As FndStr
    Public o1Max As MaxStr
    Public o1Row As RowStr
    Public DialogData As DioStr
    Public Selection As SelStr
    Public Password As PwdStr
    Public TankTable As TnkStr
    Public Zone161Table As z161Str
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until ReDim; check before indexing or reading
    ''' Length.
    ''' </summary>
    Public CompanyStyles() As CopStr

    ''' <summary>
    ''' These conversion arrays likewise stay Nothing until ReDim sizes them.
    ''' </summary>
    Public o1CnvMasAT() As CnvStr
    Public o1CnvMmoAT() As CnvStr
    Public o1CnvNebAT() As CnvStr
    Public o1CnvNorAT() As CnvStr
    Public o1CnvSmsAT() As CnvStr
    Public o1CnvSmmAT() As CnvStr
    Public o1CnvSmlAT() As CnvStr
    '-----------------------------------------------------------------------------------------------------------------------
End Module
