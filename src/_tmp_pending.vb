' temporary placeholders so the rest builds while the real members are written (progedit); removed as they land
Partial Class FrmPROGRAMMEDITOR
Function IS_PREVIOUS_ABSOLUT_EXIT(i As Integer) As Boolean
End Function
Const FX_idx_START = 0, FX_IDX_MIRROR = 1, FX_IDX_COPY_SCENE = 2, FX_IDX_COPY_SCENE_INDEXED = 3, FX_IDX_SHIFT = 4, FX_IDX_COPY_LAYER = 5, FX_IDX_COPY_LAYER_INDEXED = 6, FX_IDX_COPY_CHANNEL = 7
End Class
