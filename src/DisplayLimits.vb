''' <summary>
''' Holds shared display constants, the current grid coordinates and two bitmap tables of symbol
''' tiles. CreateSymbolStore fills both tables from one strip image whose top row gives normal tiles
''' and second row selected tiles. Tile classes clone their bitmaps from these tables, so
''' CreateSymbolStore must run before any tile is built. Small helpers build points and route IDs,
''' and two interfaces describe miscellaneous devices and signals.
''' </summary>
Module DisplayLimits
    Public Const TileSize As Integer = 16       'SvgaTileSize x SvgaTileSize Bitmap Tiles = Layout Squares

    'Object Types ("Tile" Pixel Sizes SVGA = 16x16 Pixels VGA = 12 x 12 Pixels)
    '                                        VGA     SVGA
    Public Const Max_SymbolCode As Integer = 159    '159 Symbols (Includes "blank")
    Public Const Max_X As Integer = 80
    Public Const Max_Y As Integer = 64

    Public CurrentX As Integer = 0
    Public CurrentY As Integer = 0

    ''' <summary>
    ''' An upper bound of Max_SymbolCode gives 160 slots, indexes 0 to 159.
    ''' </summary>
    Public SymbolStore(Max_SymbolCode) As Bitmap    'All Symbol Types
    Public SymbolStoreSelect(Max_SymbolCode) As Bitmap

    ''' <summary>
    ''' Symbol x comes from column x: x = 3 takes the 16x16 square at pixel (48,0) for normal and
    ''' (48,16) for selected. The image must be at least 2560 by 32 pixels; the source is disposed
    ''' once every tile is cloned.
    ''' </summary>
    Public Function CreateSymbolStore()
        Dim NewImage As Bitmap
        Dim x As Integer
        NewImage = CType( _
        Image.FromFile("Symbols.png"), Bitmap)
        For x = 0 To Max_SymbolCode
            SymbolStore(x) = NewImage.Clone(New Rectangle(x * TileSize, 0, TileSize, TileSize), _
                                            Imaging.PixelFormat.DontCare)
            SymbolStoreSelect(x) = NewImage.Clone(New Rectangle(x * TileSize, TileSize, TileSize, TileSize), _
                                            Imaging.PixelFormat.DontCare)
        Next x
        NewImage.Dispose()
    End Function

    Public Function MakePoint(ByVal x As Integer, ByVal y As Integer) As Point
        MakePoint.X = x
        MakePoint.Y = y
    End Function

    ''' <summary>
    ''' "S1" and "S5" give "S1*TO*S5", the key User looks up in RoutesIndex.
    ''' </summary>
    Public Function MakeNX(ByVal EntrySig As String, ByVal ExitSig As String) As String
        MakeNX = EntrySig + "*TO*" + ExitSig
    End Function

    'Interfaces
    Public Interface IMisc
        Sub EnterDesignMode()
        Sub EnterTestMode()
        Sub EnterOperateMode()
        Sub Update()
        Property State() As Boolean
        ReadOnly Property ID() As String
    End Interface

    Public Interface ISignal
        Sub EnterDesignMode()
        Sub EnterOperateMode()
        Sub UpdateAspect()
        ReadOnly Property SigNumber() As String
    End Interface

End Module
