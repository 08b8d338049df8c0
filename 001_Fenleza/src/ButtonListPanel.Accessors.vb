' Control fields of ButtonListPanel that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ButtonListPanel
    Friend WithEvents Caption As Label
    Friend WithEvents marco_abajo As Panel
    Friend WithEvents marco_arriba As Panel
    Friend WithEvents marco_derecha As Panel
    Friend WithEvents marco_izquierda As Panel
    Friend WithEvents mvarPanelGeneral As Panel
End Class
