Module dynamic_zoom
    'Depending on framrate, will make the zoom smoother
    Private Const STEPS As Integer = 10

    Private current_zoom_step As Integer = 0
    Public Function next_zoom_level(ByVal fractional_selected_sample As Single, ByVal z0 As Single, ByVal z1 As Single) As Boolean
        Dim finished As Boolean = False
        current_zoom_step += 1
        Dim zoom_factor As Single = get_factor(current_zoom_step, z0, z1)
        Form1.gl_zoom(zoom_factor, fractional_selected_sample)
        'Check for end
        If current_zoom_step >= STEPS Then
            current_zoom_step = 0
            finished = True
        End If
        Return finished
    End Function

    'Ramp function
    Private Function ramp(ByVal theta As Single) As Single
        Dim amplitude_factor As Single = (1.0 - Math.Cos((theta * 2 * Math.PI / 360))) / 2.0
        Return amplitude_factor
    End Function
    Private Function zoom_factor(ByVal theta As Single, ByVal z0 As Single, ByVal z1 As Single) As Single
        'Make sure we start at z0 when theta is zero and end at termination point
        Return ((z1 - z0) * ramp(theta)) + z0
    End Function

    'Computes theta angle for a given step between 0 and STEPS
    Private Function th(ByVal n_step As Integer, ByVal total_steps As Integer)
        Return CSng((n_step * 180) / total_steps)
    End Function

    'Returns the required factor to apply to the current zoom
    'Since we may not start with a zoom_factor of 1, we use 2 consecutive steps to get the factor
    Private Function get_factor(ByVal n_step As Integer, ByVal z0 As Single, ByVal z1 As Single)
        ' Each step applies the ratio of two consecutive zoom levels, so the factors multiply to
        ' z1 / z0 whatever the starting zoom. With z0 = 1 and z1 = 2, step 1 gives about 1.024 and
        ' step 10 about 1.012.
        Return zoom_factor(th(n_step, STEPS), z0, z1) / zoom_factor(th(n_step - 1, STEPS), z0, z1)
    End Function


End Module
