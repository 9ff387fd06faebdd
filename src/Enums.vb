''' <summary>
''' ICAP_IMAGEFILEFORMAT values, as Form1 switches on them.
''' </summary>
Public Enum Format As Short
    TWFF_TIFF = 0
    TWFF_BMP = 2
    TWFF_JFIF = 4
    TWFF_TIFFMULTI = 6
    TWFF_PNG = 7
End Enum

''' <summary>
''' Batch scan image compressions, as FormBatchScan.GetCompression names them and
''' SetBatchScanImageCompression takes them.
''' </summary>
Public Enum TWQC_COMPRESSION
    TWQC_COMPRESSION_NONE = 0
    TWQC_COMPRESSION_PACKBITS = 1
    TWQC_COMPRESSION_LZW = 2
    TWQC_COMPRESSION_DELTARO = 3
    TWQC_COMPRESSION_CCITT1DNOEOL = 4
    TWQC_COMPRESSION_CCITT1D = 5
    TWQC_COMPRESSION_CCITT4_2D_MIXED_MODE = 6
    TWQC_COMPRESSION_CCITT4 = 7
    TWQC_COMPRESSION_JPEG2000Lossless = 8
    TWQC_COMPRESSION_JPEG = 9
End Enum
