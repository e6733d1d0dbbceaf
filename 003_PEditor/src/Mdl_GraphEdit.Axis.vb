Partial Module Mdl_GraphEdit


    ''' <summary>グラフの軸情報を格納する構造体</summary>
    Structure g_GraphJiku
        ''' <summary>オブジェクト上の最小値</summary>
        Dim sng_Min As Single
        ''' <summary>オブジェクト上の最大値</summary>
        Dim sng_Max As Single
        ''' <summary>グリッドの間隔</summary>
        Dim sng_Grid As Single
        ''' <summary>スクロール量</summary>
        Dim sng_Scr As Single
        ''' <summary>Enum.g_Graph_JikuType以下のいずれか</summary>
        Dim int_Type As Integer
    End Structure


End Module
