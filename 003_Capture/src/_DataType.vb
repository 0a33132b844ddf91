''' <summary>
''' Numbers data categories from 0 to 7, with NULL (-1) for none.
''' </summary>
Public Enum _DataType
    NULL = -1
    VasikaStoixeia = 0
    DataEkdoti = 1
    DataAgorasti = 2
    DataParalipti = 3
    DataAnadoxos = 4
    DataEntolea = 5
    DataApostolea = 6
    DataDiakininsis = 7
End Enum
