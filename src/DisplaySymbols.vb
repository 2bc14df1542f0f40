''' <summary>
''' Each PanelTile keeps a symbol code and a pixel rectangle on the layout grid, and clones its
''' bitmap from the shared symbol tables whenever the symbol or selection state changes. Its change
''' methods return the tile's rectangle so the caller knows which area to repaint, and Draw paints
''' the current bitmap there. BerthGraphicTile holds a rectangle six tiles wide and takes symbol 2's
''' bitmap whatever code it is given.
''' </summary>
Public Class PanelTile
    ''' <summary>
    ''' Default used when the constructor receives an out-of-range symbol code.
    ''' </summary>
    Private SymbolCode As Integer = 156
    Private TileImage As Bitmap
    Private TileLocationRectangle As New Rectangle(0, 0, TileSize, TileSize)

    Public Sub New(ByVal Symbol As Integer, ByVal xLocation As Integer, ByVal yLocation As Integer)
        ' Grid (3,2) gives pixel (48,32); an out-of-range position leaves the rectangle at (0,0).
        If xLocation >= 0 And xLocation <= Max_X And yLocation >= 0 And yLocation <= Max_Y Then
            TileLocationRectangle.X = xLocation * TileSize
            TileLocationRectangle.Y = yLocation * TileSize
        End If
        ChangeSymbol(Symbol)
    End Sub

    Public Function ChangeSymbol(ByVal Symbol As Integer) As Rectangle
        ' An invalid code keeps the previous symbol, but the bitmap is still recloned from it.
        If Symbol >= 0 And Symbol <= Max_SymbolCode Then
            SymbolCode = Symbol
        End If
        TileImage = CType(SymbolStore(SymbolCode).Clone, Bitmap)
        Return TileLocationRectangle
    End Function

    Public Function TileSelected(ByVal Status As Boolean) As Rectangle 'True = Show Selected Colors, 
        'False = Standard Colour
        If Status = False Then
            TileImage = CType(SymbolStore(SymbolCode).Clone, Bitmap)
        Else
            TileImage = CType(SymbolStoreSelect(SymbolCode).Clone, Bitmap)
        End If
        Return TileLocationRectangle
    End Function

    Public Sub Draw(ByVal graphicsObject As Graphics)
        'Draw information from display list onto screen
        graphicsObject.DrawImage(TileImage, TileLocationRectangle)
    End Sub

    Public ReadOnly Property TileLocation() As Rectangle
        Get
            Return TileLocationRectangle
        End Get
    End Property

    Public ReadOnly Property Symbol() As Integer
        Get
            Return SymbolCode
        End Get
    End Property

End Class

Public Class BerthGraphicTile
    Private TileImage As Bitmap
    ''' <summary>
    ''' 96 pixels is six 16-pixel tiles wide.
    ''' </summary>
    Private TileLocationRectangle As New Rectangle(0, 0, 96, TileSize)

    Public Sub New(ByVal xLocation As Integer, ByVal yLocation As Integer)
        TileLocationRectangle.X = xLocation * TileSize
        TileLocationRectangle.Y = yLocation * TileSize
    End Sub

    Public Function ChangeSymbol(ByVal Symbol As Integer) As Rectangle
        TileImage = CType(SymbolStore(2).Clone, Bitmap)
        Return TileLocationRectangle
    End Function
End Class
