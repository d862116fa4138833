Module dynamic_translate
    'Depending on framrate, will make the translation smoother
    Private Const STEPS As Integer = 20

    Private current_translate_step As Integer = 0
    Public Function next_translate_step(ByVal t0 As Single, ByVal t1 As Single) As Boolean
        Dim finished As Boolean = False
        current_translate_step += 1
        ' The call after the last step moves nothing and only resets the counter. The counter is
        ' shared by the whole module, so only one translation can run at a time.
        If current_translate_step > STEPS Then
            current_translate_step = 0
            finished = True
            Return finished
        End If
        Dim Translation As Single = get_translate_step(current_translate_step, t0, t1)
        Form1.gl_translate(Translation)

        'Store last mid point
        Form1.update_last_mid_position()

        'Check for end
        If current_translate_step >= STEPS AndAlso Math.Abs(Translation) < 0.00009 Then
            current_translate_step = 0
            finished = True
        End If
        Return finished
    End Function

    'Ramp function (analgous to zoom_factor)
    Private Function ramp(ByVal theta As Single) As Single
        Dim amplitude_factor As Single = (1.0 - Math.Cos((theta * 2 * Math.PI / 360))) / 2.0
        Return amplitude_factor
    End Function
    Private Function translate_factor(ByVal theta As Single, ByVal t0 As Single, ByVal t1 As Single) As Single
        'Make sure we start at zero when theta is zero and end at termination point
        Return ((t1 - t0) * ramp(theta))
    End Function

    'Computes theta angle for a given step between 0 and STEPS
    Private Function th(ByVal n_step As Integer, ByVal total_steps As Integer)
        Return CSng((n_step * 180) / total_steps)
    End Function

    'Returns the translation to apply at the current step
    'Since the translation is applied step by step, we use 2 consecutive steps to get the difference
    Private Function get_translate_step(ByVal n_step As Integer, ByVal t0 As Single, ByVal t1 As Single)
        ' The ramp gives the total offset reached at a step, so the difference between two
        ' consecutive steps is the move to apply now. These moves add up to t1 - t0. With STEPS =
        ' 20, step 1 moves about 0.6% of the distance and step 10 about 7.8%.
        Return translate_factor(th(n_step, STEPS), t0, t1) - translate_factor(th(n_step - 1, STEPS), t0, t1)
    End Function

End Module
