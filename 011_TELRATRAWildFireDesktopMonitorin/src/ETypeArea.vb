''' <summary>
''' Область выборки термоточек (хранится числом в ключе TypeArea). Менеджер и мастер называют
''' значения по-разному: оба набора имён - синонимы одних значений
''' </summary>
Public Enum ETypeArea
    PolygonLayer = 0
    GraphicPolygon = 1
    [Nothing] = 2
    Layer = PolygonLayer
    Graphic = GraphicPolygon
    NULL = [Nothing]
End Enum
