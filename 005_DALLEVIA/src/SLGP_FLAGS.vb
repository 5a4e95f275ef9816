Imports System.Data.OleDb

''' <summary>
''' Values 1, 2 and 4 are separate bits and can be combined with Or.
''' </summary>
Public Enum SLGP_FLAGS
    ''' <summary>Retrieves the standard short (8.3 format) path to the file.</summary>
    SLGP_SHORTPATH = 1
    ''' <summary>Retrieves the Universal Naming Convention (UNC) path name of the file.</summary>
    SLGP_UNCPRIORITY = 2
    ''' <summary>Retrieves the raw path name. A raw path is something that might not exist and may include environment variables that need to be expanded.</summary>
    SLGP_RAWPATH = 4
End Enum
