''' <summary>
''' Computes a volumetric transport capacity for each sediment size class from the hydraulic inputs
''' and one chosen formula, then totals the classes. transport_capacity is the entry point. It sets
''' the module-wide unit constants and water properties and fills in default coefficients. It then
''' turns class bounds into representative diameters, dispatches on the sed string to one formula
''' routine, and rescales and sums the per-class results. The formula routines and their helpers
''' read GRAV, CM, WATER_DENSITY, WATER_WEIGHT and the size limits from module state, so they depend
''' on transport_capacity having set that state first. Every formula routine leaves classes finer
''' than SILT_LIMIT at zero capacity.
''' </summary>
Module transport_capacity_mod

    'Utility functions for calculating transport capacity.
    'Limited to gravel, sand and silts.  Does not include clay.

    Const ZERO As Double = 0.0
    Const ONE As Double = 1.0
    Const TWO As Double = 2.0
    Const THREE As Double = 3.0
    Const HALF As Double = 0.5
    Const TWOTHD As Double = 2.0 / 3.0
    ''' <summary>
    ''' Used both as the near-zero test that decides whether a coefficient was supplied and as the
    ''' floor that keeps the friction slope positive.
    ''' </summary>
    Const TINY As Double = 1.0E-10 'Small parameter
    ''' <summary>
    ''' Upper bound on the iterations of the einstein_stress loop.
    ''' </summary>
    Const ITMAX As Integer = 60
    '********************************************************************************************
    'Constant sediment parameters
    Const CLAY_LIMIT_mm As Double = 0.004
    ''' <summary>
    ''' These millimetre values are not compared directly; the routines use the Dim copies below,
    ''' which transport_capacity sets in m or ft to match the diameters.
    ''' </summary>
    Const SILT_LIMIT_mm As Double = 0.0625
    Const SAND_LIMIT_mm As Double = 2.0
    ''' <summary>
    ''' Module-level state shared by every routine. Each of these is 0 until transport_capacity
    ''' assigns it, so a formula routine called on its own would treat every positive diameter as
    ''' coarser than both limits.
    ''' </summary>
    Dim CLAY_LIMIT As Double
    Dim SILT_LIMIT As Double
    Dim SAND_LIMIT As Double
    Const CLAYMAX As Double = 0.15
    ''' <summary>
    ''' The 1.65 that appears throughout as rho or kappa is this specific gravity minus one.
    ''' </summary>
    Const SPECGRAV As Double = 2.65
    ''' <summary>
    ''' Manning unit factor: 1.0 metric and 1.486 English. meyer and wu_mixture use it to rebuild a
    ''' Manning-form coefficient from velocity, depth and slope.
    ''' </summary>
    Dim CM As Double
    Dim GRAV As Double
    Dim WATER_DENSITY As Double
    ''' <summary>
    ''' GRAV times WATER_DENSITY. It turns depth times slope into a shear stress, and dividing a
    ''' stress by it turns the stress back into depth times slope.
    ''' </summary>
    Dim WATER_WEIGHT As Double

    ''' <summary>
    ''' pp weights the nf classes, and dru and drl hold each class's bounds in mm. Results come back
    ''' through fv, cti (one entry per class) and ct. fv and cti must already hold nf entries,
    ''' because the routines write by index without resizing.
    ''' </summary>
    Public Sub transport_capacity(ByVal sed As String, ByVal nf As Integer, _
                                  ByVal ncoef As Integer, ByVal eq_coef() As Double, _
                                  ByVal pp() As Double, ByVal dru() As Double, ByVal drl() As Double, _
                                  ByVal q As Double, ByVal hr As Double, ByVal v As Double, _
                                  ByVal a As Double, ByVal w As Double, ByVal sf As Double, _
                                  ByVal slope As Double, ByVal temperature As Double, ByVal cwash As Double, ByVal metric As Boolean, _
                                  ByVal lprn As Integer, _
                                  ByRef fv() As Double, ByRef cti() As Double, ByRef ct As Double)
        ' cti = transport capacity
        Dim eff_size(nf - 1) As Double 'effective size class (mm)
        Dim dms(nf - 1) As Double 'geometric mean diameter (m or ft)
        ' ct = total sediment transport
        Dim brink_phi, tauc, f_riffle, vis As Double
        Dim tr50, ee As Double
        Dim i As Integer
        Dim itr As Double
        Dim g_cui_fraction As Double
        '********************************************************************************************
        'Initialize parameters

        If metric = True Then
            ' Metric limits are the millimetre constants divided by 1000, in metres.
            CM = 1.0
            GRAV = 9.8
            CLAY_LIMIT = 4.0E-06
            SILT_LIMIT = 6.25E-05
            SAND_LIMIT = 0.002
        Else
            ' English branch: the Manning factor and gravity in ft/s², with the limits converted
            ' to feet below.
            CM = 1.486
            GRAV = 32.174
            ' The metric limits in ft, at 3.28 ft per m as for dms below.
            CLAY_LIMIT = 1.312E-05
            SILT_LIMIT = 0.000205
            SAND_LIMIT = 0.00656
        End If
        ' vis and WATER_DENSITY come from water_properties before WATER_WEIGHT is derived. Every
        ' routine below that reads vis, WATER_DENSITY or WATER_WEIGHT relies on this ordering.
        Call water_properties(temperature, metric, vis, WATER_DENSITY)
        WATER_WEIGHT = GRAV * WATER_DENSITY
        '*******************************************************************************************
        'Set defaults according to formulation used

        If ncoef = (2) Then
            'Default values for 2-coefficient formulas
            If eq_coef Is Nothing Then
                ' ReDim gives a fresh zero-filled two-element array, so both defaults below apply.
                ' When the caller passes an array, each near-zero entry is overwritten in place,
                ' and the caller sees the default because array elements are shared even under
                ' ByVal.
                ReDim eq_coef(1)
            End If
            ' Only entries within TINY of zero are replaced, so a supplied nonzero coefficient
            ' wins. For example, {0.05, 0} under WILCOCK becomes {0.05, 0.33}. Labels missing from
            ' these lists, such as PARKERC or WILCOCKC, get no defaults and need eq_coef filled by
            ' the caller.
            Select Case sed
                Case "PARKER", "PARKERT", "PARKER1", "PARKER2", "PARKER3"
                    If Math.Abs(eq_coef(0)) <= TINY Then eq_coef(0) = 0.041
                    If Math.Abs(eq_coef(1)) <= TINY Then eq_coef(1) = 0.9
                Case "WILCOCK", "WILCOCKT", "WILCOCK1", "WILCOCK2", "WILCOCK3"
                    If Math.Abs(eq_coef(0)) <= TINY Then eq_coef(0) = 0.021
                    If Math.Abs(eq_coef(1)) <= TINY Then eq_coef(1) = 0.33
                Case "GAEUMAN", "GAEUMANT", "GAEUMAN1", "GAEUMAN2", "GAEUMAN3"
                    If Math.Abs(eq_coef(0)) <= TINY Then eq_coef(0) = 0.03
                    If Math.Abs(eq_coef(1)) <= TINY Then eq_coef(1) = 0.3
                Case "WU"
                    If Math.Abs(eq_coef(0)) <= TINY Then eq_coef(0) = 0.03
                    If Math.Abs(eq_coef(1)) <= TINY Then eq_coef(1) = 0.6
            End Select
        End If

        '*******************************************************************************************

        'Fall Velocity (Wu & Wang)
        'Default units are metric 
        For i = 0 To nf - 1
            ' Representative diameter is the geometric mean of the class bounds. Bounds of 1 and 4
            ' mm give 2 mm, which becomes 0.002 m or 0.00656 ft. That is exactly SAND_LIMIT in
            ' either system, so whether such a class counts as sand depends on each routine's
            ' choice of < or <=.
            eff_size(i) = Math.Sqrt(drl(i) * dru(i))
            If metric = True Then
                dms(i) = eff_size(i) * 0.001 'mm to m
            Else
                dms(i) = eff_size(i) * (0.00328) 'mm to ft
            End If
        Next i
        ' fv is passed to fallvel before any routine that reads fall velocities, namely laursen,
        ' brownlie, yang, yellow, enghans and wu_mixture.
        Call fallvel(nf, eff_size, dms, temperature, metric, lprn, fv)
        '
        f_riffle = Math.Max(sf, TINY)
        ' a/w is passed to ackers as its depth argument, where it enters the log-law velocity term
        ' and the final d/depth factor.
        brink_phi = a / w
        '
        Select Case sed
            Case "ENGELUND"
                Call enghans(nf, pp, dru, drl, dms, eff_size, fv, q, hr, v, a, w, f_riffle, metric, cti)
            Case "LAURSEN", "LAURSENM"
                ' Laursen's critical Shields parameter for the coarse grains; ee stays 0, so no
                ' hiding factor is applied.
                tr50 = 0.039
                Call laursen(sed, nf, pp, dru, drl, dms, eff_size, fv, hr, v, _
                               sf, slope, tr50, ee, vis, metric, cti)
            Case "ACKERS", "ACKERSR"
                ' tr50 and ee have not been assigned on this path, so both hold 0 and the
                ' (acr/d)^ee hiding factor inside ackers equals 1.
                Call ackers(sed, nf, pp, dru, drl, dms, eff_size, brink_phi, hr, v, _
                              f_riffle, tr50, ee, vis, metric, cti)
            Case "BROWNLIE"
                Call brownlie(nf, pp, dru, drl, dms, eff_size, fv, hr, v, a, w, _
                                f_riffle, vis, cwash, metric, cti)
            Case "YANG73", "YANG79"
                Call yang(sed, nf, pp, dru, drl, dms, eff_size, fv, hr, v, _
                            f_riffle, vis, metric, cti)
            Case "YANGY"
                Call yellow(nf, pp, dms, eff_size, fv, hr, v, f_riffle, vis, cwash, cti)
            Case "MEYER"
                Call meyer(nf, pp, dru, drl, dms, eff_size, q, hr, _
                             v, w, f_riffle, metric, cti)
            Case "MEYERS"
                Call meyer_sand(nf, pp, dru, drl, dms, eff_size, q, hr, _
                                  v, w, a, f_riffle, metric, cti)

            '********************************************************
            '
            '  Parker Sediment
            '
            '********************************************************
            Case "PARKER"
                'Parker sediment transport
                g_cui_fraction = 0.9
                ' The roughness height for the grain-stress solve is twice the diameter diam
                ' returns for fraction 0.9, converted from mm. A 10 mm value gives 0.02 m, or
                ' 0.0656 ft with the English factor.
                g_cui_fraction = diam(nf, pp, g_cui_fraction, dru, drl)
                g_cui_fraction = 0.001 * g_cui_fraction
                If metric = False Then g_cui_fraction *= 3.28
                g_cui_fraction = 2.0 * g_cui_fraction
                ' The stress einstein_stress returns lands in tauc and is passed to parker as its
                ' taug. eq_coef(0) becomes the reference Shields value and eq_coef(1) the hiding
                ' exponent.
                Call einstein_stress(g_cui_fraction, hr, v, f_riffle, tauc, nf, metric)
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call parker(nf, pp, dru, drl, dms, eff_size, q, w, _
                            tauc, tr50, ee, metric, cti)
            Case "PARKERT"
                'Parker sediment transport
                tauc = WATER_WEIGHT * f_riffle * hr
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call parker(nf, pp, dru, drl, dms, eff_size, q, w, _
                              tauc, tr50, ee, metric, cti)

            ' These labels go to enghans_parker, which picks a sand or gravel relation per class.
            ' PARKERC and PARKERA rely on eq_coef exactly as supplied.
            Case "PARKER1", "PARKER2", "PARKER3", "PARKERC", "PARKERA"
                'Engelund-Hansen / Parker sediment transport
                g_cui_fraction = 0.9
                g_cui_fraction = diam(nf, pp, g_cui_fraction, dru, drl)
                g_cui_fraction = 0.001 * g_cui_fraction
                If metric = False Then g_cui_fraction *= 3.28
                g_cui_fraction = 2.0 * g_cui_fraction
                Call einstein_stress(g_cui_fraction, hr, v, f_riffle, tauc, nf, metric)
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call enghans_parker(sed, nf, pp, dru, drl, dms, eff_size, q, _
                                    hr, v, w, sf, tauc, tr50, ee, metric, cti)

            Case "WILCOCK"
                ' The Wilcock and Gaeuman cases size the roughness from fraction 0.65 rather than
                ' 0.9. The rest of the stress setup matches PARKER.
                g_cui_fraction = 0.65
                g_cui_fraction = diam(nf, pp, g_cui_fraction, dru, drl)
                g_cui_fraction = 0.001 * g_cui_fraction
                If metric = False Then g_cui_fraction *= 3.28
                g_cui_fraction = 2.0 * g_cui_fraction
                Call einstein_stress(g_cui_fraction, hr, v, f_riffle, tauc, nf, metric)
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call wilcock(nf, pp, dru, drl, dms, eff_size, q, w, _
                                tauc, tr50, ee, metric, cti)

            Case "WILCOCKT"
                tauc = WATER_WEIGHT * f_riffle * hr
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call wilcock(nf, pp, dru, drl, dms, eff_size, q, w, _
                                tauc, tr50, ee, metric, cti)

            Case "WILCOCKC", "WILCOCK2", "WILCOCK3", "WILCOCK1"
                g_cui_fraction = 0.65
                g_cui_fraction = diam(nf, pp, g_cui_fraction, dru, drl)
                g_cui_fraction = 0.001 * g_cui_fraction
                If metric = False Then g_cui_fraction *= 3.28
                g_cui_fraction = 2.0 * g_cui_fraction
                Call einstein_stress(g_cui_fraction, hr, v, f_riffle, tauc, nf, metric)
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call enghans_wilcock(sed, nf, pp, dru, drl, dms, eff_size, q, _
                                     hr, v, w, sf, tauc, tr50, ee, metric, cti)
            Case "GAEUMAN"
                g_cui_fraction = 0.65
                g_cui_fraction = diam(nf, pp, g_cui_fraction, dru, drl)
                g_cui_fraction = 0.001 * g_cui_fraction
                If metric = False Then g_cui_fraction *= 3.28
                g_cui_fraction = 2.0 * g_cui_fraction
                Call einstein_stress(g_cui_fraction, hr, v, f_riffle, tauc, nf, metric)
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call gaeuman(nf, pp, dru, drl, dms, eff_size, q, w, _
                                tauc, tr50, ee, metric, cti)

            Case "GAEUMANT"
                tauc = WATER_WEIGHT * f_riffle * hr
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call gaeuman(nf, pp, dru, drl, dms, eff_size, q, w, _
                                tauc, tr50, ee, metric, cti)
            Case "GAEUMANC", "GAEUMAN1", "GAEUMAN2", "GAEUMAN3"
                g_cui_fraction = 0.65
                g_cui_fraction = diam(nf, pp, g_cui_fraction, dru, drl)
                g_cui_fraction = 0.001 * g_cui_fraction
                If metric = False Then g_cui_fraction *= 3.28
                g_cui_fraction = 2.0 * g_cui_fraction
                Call einstein_stress(g_cui_fraction, hr, v, f_riffle, tauc, nf, metric)
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call enghans_gaeuman(sed, nf, pp, dru, drl, dms, eff_size, q, _
                          hr, v, w, sf, tauc, tr50, ee, metric, cti)
            Case "WU"
                ' WU uses the total stress. eq_coef(0) arrives in wu_mixture as the divisor named
                ' tauc, and eq_coef(1) as the exponent applied to the exposure ratios.
                tauc = WATER_WEIGHT * f_riffle * hr
                tr50 = eq_coef(0)
                ee = eq_coef(1)
                Call wu_mixture(nf, pp, dru, drl, dms, eff_size, fv, _
                                hr, v, a, w, sf, tauc, tr50, ee, metric, cti)
            Case Else
                Call err_sub("transport_capacity", "wrong ised", -1, 0, 0.0, 0.0)
        End Select

        '*******************************************************************************************
        'Normalize transport capacity
        itr = 0.0
        ' The pp-weighted capacity sum is measured against 0.1485, and all classes are scaled by
        ' one common factor only when it exceeds 1, so their ratios are preserved. Example: pp
        ' {0.5, 0.5} and cti {0.2, 0.1} give itr = 0.15/0.1485 ≈ 1.0101, and cti becomes about
        ' {0.198, 0.099}. After scaling, the weighted sum equals 0.1485 exactly.
        For i = 0 To nf - 1
            itr += pp(i) * cti(i) / 0.1485
        Next i
        If itr > 1.0 Then
            For i = 0 To nf - 1
                cti(i) = cti(i) / itr
            Next i
        End If

        ' ct is the unweighted sum of the per-class capacities, taken after any rescaling.
        ct = 0.0
        For i = 0 To nf - 1
            ct = ct + cti(i)
        Next i
        '
    End Sub

    '********************************************************************
    'Meyer-Peter & Mueller (1948)
    Public Sub meyer(ByVal nf As Integer, ByVal pp() As Double, _
                        ByVal dru() As Double, ByVal drl() As Double, _
                        ByVal d() As Double, ByVal x() As Double, ByVal q As Double, _
                        ByVal hr As Double, ByVal v As Double, ByVal w As Double, _
                        ByVal sf As Double, metric As Boolean, ByRef cti() As Double)
        Dim rough As Double
        ' fl is fixed at 3, so only the third branch runs; the other two are reached only by
        ' editing this value.
        Dim fl As Integer = 3
        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        Dim tauo, rho, theta As Double

        ' Here rho is the dimensionless submerged density 1.65, not a mass density, so
        ' tauo/(rho·d) is a Shields number built from hr·sf.
        rho = 1.65
        Select Case fl
            Case 1 'Without grain roughness
                ' Without grain roughness, the excess over 0.047 is multiplied by 4 and raised to
                ' 1.5; a non-positive excess leaves the class at zero.
                tauo = Math.Abs(hr) * sf
                'Note for theta < 0.047 there is no transport
                For i = 0 To nf - 1
                    If d(i) >= SILT_LIMIT Then
                        theta = 4.0 * (tauo / (rho * d(i)) - 0.047)
                        If theta > 0.0 Then
                            theta = theta ^ 1.5
                            rough = theta * Math.Sqrt(GRAV * rho * d(i) ^ 3.0) 'rough = ft^3/s
                            rough *= w 'rough= (ft^3/s) ft
                            cti(i) = rough / q
                        End If
                    End If
                Next i

            Case 2 'with grain roughness
                Dim cz, d90, slope As Double

                d90 = 0.9
                d90 = diam(nf, pp, d90, dru, drl) * 0.001 'Convert mm to m

                ' The grain coefficient varies as d90 to the minus one-sixth, so a finer d90 gives
                ' a larger coefficient and a smaller grain share of the stress.
                cz = 26.0 / (d90 ^ 0.166666667)

                ' The flow coefficient is rebuilt from velocity, depth and slope by the Manning
                ' form with CM.
                slope = v / (CM * (hr ^ TWOTHD) * Math.Sqrt(sf))
                ' The ratio of flow to grain coefficient is clamped to [0.5, 1] before the 1.5
                ' power, so between 0.354 and 1 times hr·sf is counted as grain stress.
                tauo = (Math.Max(0.5, Math.Min(1.0, slope / cz))) ^ 1.5 * hr * sf
                For i = 0 To nf - 1
                    If d(i) > SILT_LIMIT Then
                        theta = 4.0 * (tauo / ((rho) * d(i)) - 0.047)
                        If theta > 0.0 Then
                            rough = (theta ^ 1.5) * Math.Sqrt(GRAV * rho * d(i) ^ 3)
                            cti(i) = w * rough / q
                        End If
                    End If
                Next i

            Case 3 'Rubey f1 with grain roughness
                tauo = hr * sf
                For i = 0 To nf - 1
                    If d(i) >= SILT_LIMIT Then
                        ' Worked example, metric: hr 1, sf 0.001, d 0.005 m. The Shields number is
                        ' 0.121, the excess over 0.0495 is 0.0717, times 3.97 it is 0.285, and to
                        ' the 1.5 power it is 0.152. Multiplied by sqrt(1.65·9.8·0.005³) =
                        ' 0.00142, this gives a rate per unit width of 2.16e-4.
                        theta = 3.97 * (tauo / (rho * d(i)) - 0.0495)
                        If theta > 0.0 Then
                            theta = theta ^ 1.5
                            rough = theta * Math.Sqrt(rho * GRAV * d(i) ^ 3) 'rough = ft^3/s
                            ' Multiplying the per-width rate by w and dividing by q turns it into
                            ' a volume of sediment per volume of flow.
                            rough *= w 'rough= (ft^3/s) ft
                            cti(i) = rough / q
                        End If
                    End If
                Next i
        End Select

    End Sub
    '********************************************************

    '********************************************************************
    Public Sub meyer_sand(ByVal nf As Integer, ByVal pp() As Double, _
                         ByVal dru() As Double, ByVal drl() As Double, _
                         ByVal d() As Double, ByVal x() As Double, ByVal q As Double, _
                         ByVal hr As Double, ByVal v As Double, ByVal w As Double, ByVal a As Double, _
                         ByVal sf As Double, metric As Boolean, ByRef cti() As Double)
        'Meyer peter & Mueller for sand
        Dim mrough As Double

        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i
        Dim sand_c, theta, tauo, rho, tm As Double
        rho = 1.65
        ' The single stress measure hr·sf drives both the gravel and the sand relations below.
        tauo = Math.Abs(hr) * sf
        For i = 0 To nf - 1

            ' There are three ranges. Classes at or below SILT_LIMIT stay zero. Classes above
            ' SAND_LIMIT use the same thresholded relation as meyer's active branch. Classes in
            ' between use a relation with no threshold.
            If d(i) <= SILT_LIMIT Then
            ElseIf d(i) > SAND_LIMIT Then
                tm = 3.97 * (tauo / (rho * d(i)) - 0.0495)
                If tm > 0.0 Then
                    sand_c = tm ^ 1.5
                    mrough = sand_c * Math.Sqrt(GRAV * rho * d(i) ^ 3) '(ft^3/s)
                    cti(i) = w * mrough / q
                End If
            Else
                'Smith and McLean (calibrated for ripples)
                sand_c = 0.05 * v * w / (a * Math.Sqrt(GRAV * rho))
                ' The sand branch has no critical value: any positive stress moves sediment,
                ' scaling as theta^1.5·sqrt(d). The division is by a through sand_c rather than by
                ' q.
                theta = tauo / (rho * d(i))
                cti(i) = sand_c * Math.Sqrt(d(i)) * theta ^ 1.5
            End If
        Next i

    End Sub
    '********************************************************

    '********************************************************
    Public Sub laursen(ByVal sed As String, ByVal nf As Integer, ByVal pp() As Double, _
                     ByVal dru() As Double, ByVal drl() As Double, _
                     ByVal d() As Double, ByVal x() As Double, ByVal fv() As Double, _
                     ByVal hr As Double, ByVal v As Double, _
                     ByVal sf As Double, ByVal slope As Double, _
                     ByVal tr50 As Double, ByVal ee As Double, ByVal vis As Double, metric As Boolean, _
                     ByRef cti() As Double)
        Dim acr As Double
        Dim kappa As Double
        Dim yfactor As Double
        Dim slim As Double
        Dim taus, tauo As Double

        Dim temp1, ushear, dstar, yps, r100, trc As Double
        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i
        ' Shear velocity from the raw depth and slope; it drives dstar and the wall-layer test for
        ' every class.
        ushear = Math.Sqrt(GRAV * hr * sf)
        'To use this formulation use d50 as mean particle size
        acr = 0.5
        ' acr is the diameter diam returns for fraction 0.5, converted from mm to m or ft. It
        ' serves as the reference size for hiding and in the roughness term of yfactor.
        acr = diam(nf, pp, acr, dru, drl)
        acr = 0.001 * acr 'Conversion from mm to m
        If metric = False Then acr *= 3.28
        kappa = 1.65
        '
        tauo = WATER_WEIGHT * sf * hr
        For i = 0 To nf - 1
            If d(i) > SILT_LIMIT Then
                ' Ratio of shear velocity to the class fall velocity. Its base-10 log feeds the
                ' fitted exponent r100, which is exponentiated after the Select.
                dstar = ushear / fv(i)
                yps = Math.Log10(dstar)
                ' LAURSEN and LAURSENM share one form and differ only in the coefficients of the
                ' saturating and bump terms.
                Select Case sed
                    Case "LAURSEN"
                        r100 = 2.25 + 0.25 * yps + 6.9 * (1.0 - Math.Exp(-0.085 * dstar)) - _
                               0.37 * Math.Exp(-1.0 * (yps - 3.8) ^ 2)
                    Case "LAURSENM"
                        r100 = 2.25 + 0.25 * yps + 8.0 * (1.0 - Math.Exp(-0.15 * dstar)) - _
                               0.6 * Math.Exp(-1.0 * (yps - 3.1) ^ 2)
                    Case Else
                        Call err_sub("ackers", "wrong ised", 0, 0, 0.0, 0.0)
                End Select

                r100 = Math.Exp(r100)

                'Table 7.1 Wan and Wang
                temp1 = d(i) * ushear / (11.6 * vis)
                ' The critical Shields value is tr50 when the grain-to-wall-layer ratio temp1
                ' exceeds 0.1 and is blended linearly toward 0.016 below that. With tr50 0.039 and
                ' temp1 0.065, trc = 0.039 − 0.023·0.035/0.07 = 0.0275.
                If temp1 > 0.1 Then
                    trc = tr50
                Else
                    trc = tr50 + (0.016 - tr50) * (0.1 - temp1) / 0.07 'tro is average shields parameter
                End If
                ' With ee passed as 0 from transport_capacity, this factor is 1.
                trc *= (acr / d(i)) ^ ee
                ' The class-to-depth ratio to the 7/6 power weights coarser classes more heavily.
                slim = (d(i) / hr) ^ 1.166667
                taus = trc * WATER_WEIGHT * d(i) * kappa
                ' yfactor is a velocity-based grain stress. The next line caps it at the total
                ' stress tauo, so it never exceeds WATER_WEIGHT·sf·hr.
                yfactor = WATER_DENSITY * v * v / 58.0 * (acr / hr) ^ 0.33333333333

                yfactor = Math.Min(yfactor, tauo)
                ' The excess-stress ratio is clipped at zero, so a class whose yfactor is below
                ' its critical stress taus gets no transport. The result is then divided by
                ' SPECGRAV.
                cti(i) = 0.01 * slim * Math.Max((yfactor / taus - 1.0), 0.0) * r100
                cti(i) = cti(i) / (SPECGRAV)
            End If
        Next i

    End Sub
    '********************************************************

    '********************************************************
    Public Sub enghans(ByVal nf As Integer, ByVal pp() As Double, _
                       ByVal dru() As Double, ByVal drl() As Double, _
                       ByVal d() As Double, ByVal x() As Double, ByVal fv() As Double, _
                       ByVal q As Double, ByVal hr As Double, ByVal v As Double, _
                       ByVal a As Double, ByVal w As Double, ByVal sf As Double, _
                       ByVal metric As Boolean, ByRef cti() As Double)
        Dim tauo, rho, phi, shear, theta As Double
        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i
        rho = 1.65
        tauo = WATER_WEIGHT * hr * sf
        ' A zero or negative velocity or discharge returns with every class at zero, which also
        ' avoids dividing by v² or q.
        If v > TINY And q > TINY Then
            shear = 0.5 * WATER_DENSITY * v * v
            ' phi is the bed stress over 0.5·WATER_DENSITY·v², a friction-factor ratio. It divides
            ' each class's result.
            phi = tauo / shear
        Else
            'Return zero transport capacity if v=0 or q=0
            Return
        End If

        ' shear is reused here: tauo/WATER_WEIGHT/1.65 reduces to hr·sf/1.65, so theta below is
        ' each class's Shields number.
        shear = tauo / WATER_WEIGHT / rho
        For i = 0 To nf - 1
            If d(i) <= SILT_LIMIT Then
            Else
                theta = shear / d(i)
                ' Because theta enters to the 2.5 power, doubling a class's Shields number
                ' multiplies its capacity by about 5.66, before the sqrt(1.65·g·d³) and w/q
                ' scaling.
                cti(i) = 0.1 * theta ^ 2.5 / phi
                cti(i) = cti(i) * Math.Sqrt(rho * GRAV * d(i) ^ 3.0)

                cti(i) = cti(i) * w / q
            End If
        Next i

    End Sub
    '********************************************************

    '********************************************************
    Public Sub ackers(ByVal sed As String, ByVal nf As Integer, ByVal pp() As Double, _
                      ByVal dru() As Double, ByVal drl() As Double, _
                      ByVal d() As Double, ByVal x() As Double, ByVal depth As Double, _
                      ByVal hr As Double, ByVal v As Double, ByVal sf As Double, _
                      ByVal tr50 As Double, ByVal ee As Double, ByVal vis As Double, metric As Boolean, _
                      ByRef cti() As Double)
        Dim acr, C, sl, tcr, m, gran, cp, p, F, log1 As Double
        Dim A, rho As Double
        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' tcr is the shear velocity sqrt(g·hr·sf), not a critical stress. It sets sl and the
        ' (v/tcr)^m factor.
        tcr = Math.Sqrt(GRAV * hr * sf)
        rho = 1.65
        acr = 0.5
        acr = diam(nf, pp, acr, dru, drl)
        acr = 0.001 * acr
        If metric = False Then acr *= 3.28
        For i = 0 To nf - 1
            If d(i) <= SILT_LIMIT Then
            Else
                ' Dimensionless grain size of the class. Its value chooses between the fitted
                ' coefficients and the coarse constants below.
                gran = d(i) * (GRAV * rho / vis ^ 2) ^ 0.333333333
                Select Case sed
                    Case "ACKERS"
                        ' For 0 < gran < 60 the coefficients follow gran. Example gran 10 under
                        ' ACKERS: log1 = 1, C = 10^(−1.67) ≈ 0.0214, m = 0.44, A = 2.306, cp ≈
                        ' 0.213. At or above 60, m becomes 0, which removes the shear-velocity
                        ' dependence.
                        If gran < 60.0 And gran > TINY Then
                            log1 = Math.Log10(gran)
                            C = -3.53 + 2.86 * log1 - log1 * log1 '(Eq 16a. Alluvial Hydraulics)
                            C = 10.0 ^ C 'Needed to convert, because 10 ^ is base-10 log - Eq 16a
                            m = 1.0 - 0.56 * log1
                            A = 1.34 + 9.66 / gran
                            cp = 0.14 + 0.23 / Math.Sqrt(gran)
                        Else
                            C = 0.025
                            m = 0.0
                            A = 1.5
                            cp = 0.17
                        End If

                    Case "ACKERSR"
                        If gran < 60.0 And gran > TINY Then
                            log1 = Math.Log10(gran)
                            C = -3.46 + 2.79 * log1 - 0.98 * log1 * log1
                            C = 10.0 ^ C 'Needed to convert, because 10 ^ is base-10 log
                            m = 1.0 - 0.56 * log1
                            A = 1.67 + 6.83 / gran
                            cp = 0.14 + 0.23 / Math.Sqrt(gran)
                        Else
                            C = 0.025
                            m = 0.0
                            A = 1.78
                            cp = 0.17
                        End If
                    Case Else
                        Call err_sub("ackers", "wrong ised", 0, 0, 0.0, 0.0)
                End Select
                ' The exponent is capped at 5. Under ACKERS the cap takes effect once gran drops
                ' below about 2.64.
                A = Math.Min(5.0, A)
                cp *= (acr / d(i)) ^ ee
                ' sl and p combine a shear-velocity term and a log-law velocity term, with weights
                ' set by m and 1 − m, into the mobility F.
                sl = (tcr ^ m) / Math.Sqrt(GRAV * d(i) * rho)
                p = (v / (5.657 * Math.Log10(10.0 * depth / d(i)))) ^ (1.0 - m)
                F = sl * p
                F = F / cp - 1.0
                ' Only mobility above the threshold cp, by more than TINY, produces transport,
                ' which is scaled by (v/tcr)^m and d/depth.
                If F > TINY Then
                    cti(i) = C * F ^ A
                    cti(i) = cti(i) * (v / tcr) ^ m * d(i) / depth
                End If
            End If
        Next i

    End Sub
    '********************************************************

    'Wu, Wang, Jia pp 146-148
    Public Sub yang(ByVal sed As String, ByVal nf As Integer, ByVal pp() As Double, _
                       ByVal dru() As Double, ByVal drl() As Double, _
                       ByVal d() As Double, ByVal x() As Double, ByVal fv() As Double, _
                       ByVal hr As Double, ByVal v As Double, _
                       ByVal sf As Double, ByVal vis As Double, metric As Boolean, _
                       ByRef cti() As Double)

        Dim B, umstarlog, c, vsf As Double
        Dim d1, d2, d3, d4, vcr, u, vstarlog As Double
        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' Despite its name, vstarlog holds the shear velocity itself, not its logarithm.
        vstarlog = Math.Sqrt(GRAV * hr * sf)
        vsf = v * sf
        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                u = vstarlog * d(i) / vis
                'See equations for b & a Table B1 p. 147
                If u > 1.2 And u <= 72.2 Then
                    ' Dimensionless critical velocity from the shear Reynolds number u. For u = 10
                    ' it is 2.5/(1 − 0.06) + 0.66 ≈ 3.32; above 72.2 it is fixed at 2.05, and at
                    ' 1.2 or below it is 131.
                    vcr = 2.5 / (Math.Log10(u) - 0.06) + 0.66
                ElseIf u > 72.2 Then
                    vcr = 2.05
                Else
                    vcr = 131.0
                End If
                ' B and c are the base-10 logs of the fall-velocity Reynolds number and of the
                ' shear-to-fall-velocity ratio. They set the coefficients d1 to d4.
                B = Math.Log10(fv(i) * d(i) / vis)
                c = Math.Log10(vstarlog / fv(i))
                ' Classes at or above SAND_LIMIT use the gravel set for both YANG73 and YANG79.
                ' Below it, the sed string picks the sand set, and YANG79 omits the
                ' critical-velocity term.
                If d(i) >= SAND_LIMIT Then
                    d1 = 6.681 - 0.633 * B
                    d2 = 2.784 - 0.305 * B
                    d3 = -4.816
                    d4 = -0.282
                    umstarlog = vsf / fv(i) - vcr * sf
                ElseIf sed = "YANG73" And d(i) < SAND_LIMIT Then
                    'Yang's 73 sand equation
                    d1 = 5.435 - 0.286 * B
                    d2 = 1.799 - 0.409 * B
                    d3 = -0.457
                    d4 = -0.314
                    umstarlog = vsf / fv(i) - vcr * sf
                ElseIf sed = "YANG79" And d(i) < SAND_LIMIT Then
                    'Yang's 79 equation
                    d1 = 5.165 - 0.153 * B
                    d2 = 1.78 - 0.36 * B
                    d3 = -0.297
                    d4 = -0.48
                    umstarlog = vsf / fv(i)
                Else
                    Call err_sub("yang", "wrong ised", 0, 0, 0.0, 0.0)
                End If
                ' Only a positive excess unit stream power yields transport, since the log of it
                ' is taken next.
                If umstarlog > 0.0 Then
                    cti(i) = d1 + d3 * c + (d2 + d4 * c) * Math.Log10(umstarlog)
                    ' Dividing by 2,650,000, which is 1e6 times SPECGRAV, gives the same scaling
                    ' that yellow writes out as 1e-6/SPECGRAV.
                    cti(i) = 10.0 ^ (cti(i)) / 2650000.0
                End If
            End If
        Next i

    End Sub
    '********************************************************

    '********************************************************
    Public Sub yellow(ByVal nf As Integer, ByVal pp() As Double, _
                       ByVal d() As Double, ByVal x() As Double, ByVal fv() As Double, _
                       ByVal hr As Double, ByVal v As Double, _
                       ByVal sf As Double, _
                       ByVal vis As Double, ByVal cwash As Double, ByRef cti() As Double)
        Dim B, umstarlog, c, fa, vsf As Double
        Dim d1, d2, d3, d4, vcr, u, dmc, cwf, vism, vstar As Double
        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' A very small wash concentration is reported through err_sub, and the computation then
        ' continues with that value.
        If cwash < TINY Then
            Call err_sub("yellow", "cwash too small", 0, 0, 0.0, 0.0)
        End If
        ' Wash load raises the fluid density and viscosity. With cwash 0.1: dmc = 1.165, cwf ≈
        ' 0.785, vism ≈ 1.42·vis. Further down, the fall velocity is cut to 0.9^7 ≈ 0.478 of fv.
        dmc = 1.0 + cwash * (1.65)
        cwf = dmc / (SPECGRAV - dmc) 'Hydraulics of sedimentation
        vism = vis * Math.Exp(5.06 * cwash) / dmc
        vstar = Math.Sqrt(GRAV * sf * hr)
        vsf = v * sf
        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
                cti(i) = 0.0
            Else
                'Use Yellow modification for silt and sand
                fa = fv(i) * (1.0 - cwash) ^ 7.0   ' 3/18/03 changed from 5th to 7th power
                u = vstar * d(i) / vism
                If u > 1.2 And u <= 72.2 Then
                    vcr = 2.5 / (Math.Log10(u) - 0.06) + 0.66
                ElseIf u > 72.2 Then
                    vcr = 2.05
                Else
                    vcr = 131.0
                End If
                B = Math.Log10(fa * d(i) / vism)
                c = Math.Log10(vstar / fa)
                ' Classes at or above SAND_LIMIT include the critical-velocity term; smaller
                ' classes use stream power scaled by cwf alone.
                If d(i) >= SAND_LIMIT Then
                    d1 = 4.988 - 0.114 * B
                    d2 = 1.374 - 0.019 * B
                    d3 = -3.608
                    d4 = 0.605
                    umstarlog = vsf / fa * cwf - vcr * sf
                Else
                    d1 = 5.165 - 0.153 * B
                    d2 = 1.78 - 0.36 * B
                    d3 = -0.297
                    d4 = 0.48
                    umstarlog = vsf / fa * cwf
                End If
                ' Only a positive stream-power term is logged and converted back to a volume
                ' fraction.
                If umstarlog > 0.0 Then
                    cti(i) = d1 + d3 * c + (d2 - d4 * c) * Math.Log10(umstarlog)
                    cti(i) = 10.0 ^ (cti(i)) * 1.0E-06 / SPECGRAV

                End If
            End If
        Next i

    End Sub
    '********************************************************

    '********************************************************
    Public Sub brownlie(ByVal nf As Integer, ByVal pp() As Double, _
           ByVal dru() As Double, ByVal drl() As Double, _
           ByVal d() As Double, ByVal x() As Double, ByVal fv() As Double, _
           ByVal hr As Double, ByVal v As Double, _
           ByVal a As Double, ByVal w As Double, ByVal sf As Double, _
           ByVal vis As Double, ByVal cwash As Double, metric As Boolean, _
           ByRef cti() As Double)
        'Brownlie sed transport predictor
        'Calculates the total volumentric sand discharge.
        'Reference:  "Sediments Transport Capacity of Flumes with Cohesive Beds"
        '            ASCE Vol. 108 HY7 pp 829-847

        Dim dave, d84, d16, sigstar, ustar, tstar, dstar, fatstar, ftstar As Double
        Dim i As Integer
        ' English units only: with metric the routine shows a message and halts at Stop before
        ' touching cti.
        If metric = True Then
            MsgBox("brownlie not working for metric")
            Stop
        End If
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' A non-positive width or depth returns with every class at zero.
        If w <= 0.0 Or hr <= 0.0 Then Exit Sub

        dave = 0.5
        dave = diam(nf, pp, dave, dru, drl)
        dave = 0.001 * dave 'mm to meters
        If metric = False Then dave = 3.28 * dave 'm to feet
        d84 = 0.84
        d84 = diam(nf, pp, d84, dru, drl)
        d84 = 0.001 * d84 'mm to meters
        If metric = False Then d84 = 3.28 * d84 'm to feet
        d16 = 0.16
        d16 = diam(nf, pp, d16, dru, drl)
        d16 = 0.001 * d16 'mm to meters
        If metric = False Then d16 = 3.28 * d16 'm to feet
        ' Gradation spread from d16, d50 and d84. Bounds of 0.25, 0.5 and 1 mm give ratios of 2
        ' and 2, so sigstar = sqrt(2) ≈ 1.414.
        sigstar = Math.Sqrt(0.5 * (d84 / dave + dave / d16))
        ' ustar is a grain Froude number built on the median size, not a shear velocity.
        ustar = v / Math.Sqrt(GRAV * dave * 1.65)

        For i = 0 To nf - 1

            If d(i) <= SILT_LIMIT Then
            Else
                ' None of dstar, tstar, fatstar or ftstar depend on i, so every class above the
                ' silt limit shares one threshold. Classes differ only through the (d/hr)^0.3301
                ' factor.
                dstar = Math.Sqrt(GRAV * dave ^ 3) / vis
                tstar = (Math.Sqrt(1.65) * dstar) ^ (-0.6)
                fatstar = 0.22 * tstar + 0.06 * 10.0 ^ (-7.7 * tstar)
                'Ref. 6 equation 9
                ftstar = 4.596 * fatstar ^ (0.5293) / (sf ^ 0.1405 * sigstar ^ (0.1606))
                ' Transport starts only once the grain Froude number passes the critical value
                ' ftstar. Dividing by SPECGRAV and 1e6 converts the fitted value to a volume
                ' fraction.
                If ustar > ftstar Then
                    cti(i) = 9022.0 * (ustar - ftstar) ^ 1.978 * sf ^ 0.6601 * (d(i) / hr) ^ 0.3301
                    cti(i) = cti(i) / SPECGRAV / 1000000.0 'Mg/m3
                End If
            End If
        Next i

    End Sub
    '********************************************************
    ' Parker Based Formulations


    'Note:  mks input and output units (newtons)
    '********************************************************
    Public Sub parker(ByVal nf As Integer, ByVal pp() As Double, _
                      ByVal dru() As Double, ByVal drl() As Double, _
                      ByVal d() As Double, ByVal x() As Double, ByVal q As Double, _
                      ByVal w As Double, _
                      ByVal taug As Double, ByVal tr50 As Double, ByVal ee As Double, metric As Boolean, _
                      ByRef cti() As Double)

        Dim taucstar, taustar, kappa, xmean, frac, tstar, sigg, tauc As Double
        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' frac is the median diameter in m or ft, used as the reference size for hiding.
        frac = 0.5
        frac = diam(nf, pp, frac, dru, drl) * (0.001)  'Convert mm to m
        If metric = False Then frac *= 3.28
        xmean = find_geo_mean(nf, d, pp)
        sigg = find_sig_g(nf, d, pp, xmean)
        kappa = 1.65

        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                ' Hiding factor. With ee 0.9 and d twice the median, tauc = 2^(−0.9) ≈ 0.536. The
                ' class Shields number halves while dividing by 0.536 raises it by 1.87, so the
                ' net mobility is 0.933 of the median's.
                tauc = d(i) / frac
                tauc = tauc ^ (-ee)
                ' Shields number of the class from the grain stress taug; dividing by tr50 makes
                ' it relative to the reference value.
                tstar = taug / (d(i) * WATER_WEIGHT * kappa)
                taustar = tstar / tr50
                'PARKER
                taucstar = 1.0
                taustar = taustar * taucstar / tauc
                ' gg_parker gives the dimensionless transport for the hidden, relative Shields
                ' number.
                cti(i) = gg_parker(taustar)
            End If
        Next i

        For i = 0 To nf - 1
            ' sqrt(g)·(taug/WATER_WEIGHT)^1.5/1.65 equals u*³/(1.65·g) with u* =
            ' sqrt(g·taug/WATER_WEIGHT), which turns 11.93·gg into a per-width volume rate; w/q
            ' then makes it a concentration.
            cti(i) = cti(i) * 11.93 * Math.Sqrt(GRAV) * (taug / WATER_WEIGHT) ^ 1.5 / kappa
            cti(i) = cti(i) * w / q
        Next i

    End Sub
    'Note: mks input and output units (newtons)
    '********************************************************
    Public Sub enghans_parker(ByVal sed As String, ByVal nf As Integer, _
                             ByVal pp() As Double, ByVal dru() As Double, ByVal drl() As Double, _
                             ByVal d() As Double, ByVal x() As Double, _
                             ByVal q As Double, _
                             ByVal hr As Double, ByVal v As Double, _
                             ByVal w As Double, ByVal sf As Double, _
                             ByVal taug As Double, ByVal tauc As Double, _
                             ByVal ee As Double, metric As Boolean, _
                             ByRef cti() As Double)

        'Version of Engelund-Hansen / Parker formula

        Dim taucstar, taustar, shear, xmean, frac, tstar, xm, sigg, gg, rho As Double
        Dim sum_gaeuman As Double
        Dim extra, osstar As Double
        Dim phi, phip As Double
        Dim i As Integer
        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' frac becomes the median diameter in m or ft. Every PARKER variant that tests the median
        ' compares frac against SAND_LIMIT.
        frac = 0.5
        xmean = diam(nf, pp, frac, dru, drl)
        frac = 0.001 * xmean  'Convert mm to m
        If metric = False Then frac = 3.28 * frac
        rho = 1.65
        shear = WATER_WEIGHT * hr * sf
        ' The factor (shear/taug)^1.5 cancels the taug^1.5 applied in the final loop. A class
        ' assigned osstar therefore ends up scaled by the total stress hr·sf rather than the grain
        ' stress.
        extra = 0.05 * v * v / (rho * GRAV) * (shear / taug) ^ 1.5
        xmean = find_geo_mean(nf, d, pp)
        sigg = find_sig_g(nf, d, pp, xmean)
        ' A non-positive geometric mean returns with every class at zero.
        If xmean < TINY Then
            Call err_sub("enghans_wilcock", "dmean too small", 0, 0, 0.0, 0.0)
            Exit Sub
        End If

        ' Fraction of the mixture at or below SAND_LIMIT; only the PARKERA variant reads it.
        sum_gaeuman = 0.0
        For i = 0 To nf - 1
            If d(i) > SAND_LIMIT Then
            Else
                sum_gaeuman += pp(i)
            End If
        Next i

        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                ' The size ratio is capped at 20 before the hiding exponent, so a class 40 times
                ' the median gets the same hiding factor as one 20 times it.
                xm = d(i) / frac
                xm = Math.Min(xm, 20.0)
                xm = xm ^ (-ee)
                tstar = taug / (d(i) * WATER_WEIGHT * rho)
                ' Here the parameter named tauc carries tr50, eq_coef(0), from transport_capacity,
                ' so this makes the Shields number relative to the reference value.
                tstar /= tauc
                'Apply hiding factor
                taucstar = 1.0
                taustar = taucstar * tstar / xm

                'PARKER
                gg = gg_parker(taustar)
                osstar = extra / d(i)
                ' The variants differ in which classes use the sand term osstar and which use the
                ' gravel curve 11.933·gg.
                Select Case sed
                    Case "PARKER1"
                        ' PARKER1 decides for the whole mixture: a sandy median sends every class
                        ' to osstar, and otherwise every class uses the gravel curve.
                        If frac < SAND_LIMIT Then
                            cti(i) = osstar
                        Else
                            cti(i) = 11.933 * (gg)
                        End If
                    Case "PARKER2"
                        ' PARKER2 uses osstar if either the class or the median is sand-sized.
                        If d(i) < SAND_LIMIT Or frac < SAND_LIMIT Then
                            cti(i) = osstar
                        Else
                            cti(i) = 11.933 * (gg)
                        End If
                    Case "PARKER3"
                        ' PARKER3 uses pure osstar only when both the class and the median are
                        ' sand. A sand class in a coarser mixture takes the larger of 11.933 and
                        ' osstar, multiplied by gg.
                        If frac < SAND_LIMIT And d(i) < SAND_LIMIT Then
                            cti(i) = osstar
                        ElseIf d(i) < SAND_LIMIT Then
                            cti(i) = Math.Max(11.933, osstar) * gg
                        Else
                            cti(i) = 11.933 * gg
                        End If
                    Case "PARKERC"
                        cti(i) = Math.Max(11.933, osstar) * gg
                    Case "PARKERA"

                        ' PARKERA weights the sand term by a logistic function of the sand
                        ' fraction raised to 1.5. A fraction of 0 gives about 0.965 and 0.3 gives
                        ' about 0.998, so osstar is trimmed by at most about 3.5%.
                        If d(i) < SAND_LIMIT Then
                            phi = sum_gaeuman
                            phip = -9.53 * (phi + 0.391)
                            phi = 1.0 / (1.0 + Math.Exp(phip))
                            cti(i) = osstar * Math.Pow(phi, 1.5)
                        Else
                            cti(i) = 11.933 * gg
                        End If
                End Select
            End If
        Next i

        For i = 0 To nf - 1
            ' Shared scaling into a concentration, as in parker; for osstar classes it reduces to
            ' a dependence on v² and (hr·sf)^1.5.
            cti(i) *= Math.Sqrt(GRAV) * (taug / WATER_WEIGHT) ^ 1.5 / rho
            cti(i) *= w / q
        Next i

    End Sub

    ''' <summary>
    ''' Piecewise dimensionless transport function. The branches meet at the joins: at 1.59 both
    ''' give about 0.0314, and at 1 both give 0.00018268. Below 0.01 it returns 0.
    ''' </summary>
    Public Function gg_parker(ByVal phi As Double) As Double
        'Sheilds function
        Dim gg As Double
        If phi > 1.59 Then
            gg = (1.0 - 0.853 / phi) ^ 4.5
        ElseIf phi > 1.0 Then
            gg = phi - 1.0
            gg = Math.Exp(gg * (14.2 - 9.28 * gg))
            gg = 0.00018268 * gg
        ElseIf phi > 0.01 Then
            gg = phi ^ 14.2
            gg = 0.00018268 * gg
        Else
            gg = 0.0
        End If
        gg_parker = gg
    End Function
    '********************************************************
    'Note:  mks input and output units (newtons)
    '********************************************************
    Public Sub wilcock(ByVal nf As Integer, ByVal pp() As Double, _
                      ByVal dru() As Double, ByVal drl() As Double, _
                      ByVal d() As Double, ByVal x() As Double, ByVal q As Double, _
                      ByVal w As Double, _
                       ByVal taug As Double, ByVal tauc As Double, ByVal ee As Double, metric As Boolean, _
                       ByRef cti() As Double)

        Dim taucstar, taustar, kappa, xmean, tstar, phi, sigg As Double
        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' The geometric mean and spread are used here, not a diam value; xmean is compared with d
        ' in the same length unit.
        xmean = find_geo_mean(nf, d, pp)
        sigg = find_sig_g(nf, d, pp, xmean)
        ' A non-positive geometric mean returns with every class at zero.
        If xmean < TINY Then
            Call err_sub("wilcock", "dmean too small", 0, 0, 0.0, 0.0)
            Exit Sub
        End If

        ' The reference Shields number is raised by up to 0.015 for narrow gradations. At sigg 1.4
        ' the exponential is exp(0) = 1, adding 0.0075, so a default of 0.021 becomes 0.0285.
        taucstar = tauc + 0.015 / (1.0 + Math.Exp(10.1 * sigg - 14.14))

        kappa = 1.65

        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                ' The hiding exponent varies with relative size. At d = xmean and ee 0.33, phi = 1
                ' − 0.67/(1 + e^0.5) ≈ 0.747, and the hiding factor is 1 regardless of phi.
                phi = 1.0 - (1.0 - ee) / (1.0 + Math.Exp(1.5 - (d(i) / xmean)))
                taustar = Math.Pow((d(i) / xmean), -phi)
                tstar = taug / (WATER_WEIGHT * d(i) * kappa)
                'Apply hiding factor
                tstar = tstar / (taucstar * taustar)
                ' Multiplying by 14 turns the lower branch of gg_wilcock into 0.002·tstar^7.5.
                cti(i) = 14.0 * gg_wilcock(tstar)
            End If
        Next i

        For i = 0 To nf - 1
            ' Same u*³/(1.65·g)·w/q scaling as parker.
            cti(i) *= Math.Sqrt(GRAV) * (taug / WATER_WEIGHT) ^ 1.5 / kappa
            cti(i) *= w / q
        Next i

    End Sub
    'Note:  mks input and output units (newtons)
    '********************************************************
    Public Sub enghans_wilcock(ByVal sed As String, ByVal nf As Integer, _
                          ByVal pp() As Double, ByVal dru() As Double, ByVal drl() As Double, _
                          ByVal d() As Double, ByVal x() As Double, _
                          ByVal q As Double, _
                          ByVal hr As Double, ByVal v As Double, ByVal w As Double, _
                          ByVal sf As Double, _
                          ByVal taug As Double, ByVal tauc As Double, ByVal ee As Double, metric As Boolean, _
                          ByRef cti() As Double)

        'Version of Engelund-Hansen / Wilcock formula

        Dim taucstar, taustar, shear, xmean, tstar, sigg, rho As Double
        Dim sum_gaeuman As Double
        Dim extra, osstar As Double
        Dim phi, phip As Double

        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        xmean = find_geo_mean(nf, d, pp)
        sigg = find_sig_g(nf, d, pp, xmean)
        ' This is the same gradation-dependent reference Shields number as wilcock.
        taucstar = tauc + 0.015 / (1.0 + Math.Exp(10.1 * sigg - 14.14))
        If xmean < TINY Then
            Call err_sub("enghans_wilcock", "dmean too small", 0, 0, 0.0, 0.0)
            Exit Sub
        End If
        rho = 1.65
        shear = WATER_WEIGHT * hr * sf
        ' As in enghans_parker, this factor makes the osstar classes depend on the total stress
        ' after the final scaling.
        extra = 0.05 * v * v / (rho * GRAV) * (shear / taug) ^ 1.5
        ' Fraction of the mixture at or below SAND_LIMIT; only WILCOCKA reads it.
        sum_gaeuman = 0.0
        For i = 0 To nf - 1
            If d(i) > SAND_LIMIT Then
            Else
                sum_gaeuman += pp(i)
            End If
        Next i

        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                osstar = extra / d(i)
                taustar = d(i) / xmean
                phi = 1.0 - (1.0 - ee) / (1.0 + Math.Exp(1.5 - (d(i) / xmean)))
                taustar = taustar ^ (-phi)
                tstar = taug / (WATER_WEIGHT * d(i) * rho)
                'Apply hiding factor
                tstar /= taucstar * taustar
                ' Unlike PARKER1, WILCOCK1 tests each class, and WILCOCK2 and WILCOCK3 test the
                ' geometric mean rather than the median.
                Select Case sed
                    Case "WILCOCK1"
                        If d(i) < SAND_LIMIT Then
                            cti(i) = osstar
                        Else
                            cti(i) = 14.0 * (gg_wilcock(tstar))
                        End If
                    Case "WILCOCK2"
                        If xmean < SAND_LIMIT Or d(i) < SAND_LIMIT Then
                            cti(i) = osstar
                        Else
                            cti(i) = 14.0 * (gg_wilcock(tstar))
                        End If
                    Case "WILCOCK3"
                        If xmean < SAND_LIMIT And d(i) < SAND_LIMIT Then
                            cti(i) = osstar
                        ElseIf d(i) < SAND_LIMIT Then
                            cti(i) = Math.Max(14.0, osstar) * gg_wilcock(tstar)
                        Else
                            cti(i) = 14.0 * gg_wilcock(tstar)
                        End If
                    Case "WILCOCKC"
                        cti(i) = Math.Max(14.0, osstar) * gg_wilcock(tstar)
                    ' WILCOCKA applies the same logistic sand-fraction weight as PARKERA.
                    Case "WILCOCKA"
                        If d(i) < SAND_LIMIT Then
                            phi = sum_gaeuman
                            phip = -9.53 * (phi + 0.391)
                            phi = 1.0 / (1.0 + Math.Exp(phip))
                            cti(i) = osstar * (phi ^ 1.5)
                        Else
                            cti(i) = 14.0 * gg_wilcock(tstar)
                        End If
                End Select
            End If
        Next i

        For i = 0 To nf - 1
            ' Shared scaling to a concentration.
            cti(i) *= Math.Sqrt(GRAV) * (taug / WATER_WEIGHT) ^ 1.5 / rho
            cti(i) *= w / q
        Next i
    End Sub
    ''' <summary>
    ''' Piecewise transport function whose branches meet at 1.35, both giving about 0.00136. The
    ''' lower coefficient times the callers' factor of 14 is 0.002.
    ''' </summary>
    Public Function gg_wilcock(ByVal phi As Double) As Double
        Dim gg As Double
        If phi > 1.35 Then
            gg = (1.0 - 0.894 / Math.Sqrt(phi)) ^ 4.5
        ElseIf phi > 0.01 Then
            gg = 0.00014285714285714287 * phi ^ 7.5
        Else
            gg = 0.0
        End If
        gg_wilcock = gg
    End Function
    ''' <summary>
    ''' A steeper variant: the branches meet at 1.2 with about 0.000488, and the lower branch rises
    ''' as the ninth power.
    ''' </summary>
    Public Function gg_wilcock_cui(ByVal phi As Double) As Double
        Dim gg As Double
        If phi > 1.2 Then
            gg = (1.0 - 0.8942 / Math.Sqrt(phi)) ^ 4.5
        ElseIf phi > 0.01 Then
            gg = 0.00009453136077893842 * phi ^ 9.0
        Else
            gg = 0.0
        End If
        gg_wilcock_cui = gg
    End Function

    'Note:  mks input and output units (newtons)
    '********************************************************
    Public Sub gaeuman(ByVal nf As Integer, ByVal pp() As Double, _
                       ByVal dru() As Double, ByVal drl() As Double, _
                       ByVal d() As Double, ByVal x() As Double, ByVal q As Double, _
                       ByVal w As Double, _
                  ByVal taug As Double, ByVal tauc As Double, ByVal ee As Double, metric As Boolean, _
                  ByRef cti() As Double)

        Dim taucstar, taustar, kappa, xmean, phi, tstar, sigg As Double
        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        ' A non-positive geometric mean returns with every class at zero.
        xmean = find_geo_mean(nf, d, pp)
        sigg = find_sig_g(nf, d, pp, xmean)
        If xmean < TINY Then
            Call err_sub("enghans_wilcock", "dmean too small", 0, 0, 0.0, 0.0)
            Exit Sub
        End If

        kappa = 1.65

        ' The reference Shields number is raised by up to 0.022, with the midpoint at sigg 1.66,
        ' where 0.011 is added; a default of 0.03 becomes 0.041.
        taucstar = tauc + 0.022 / (1 + Math.Exp(7.1 * (sigg - 1.66)))

        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                ' The size ratio is divided by 3 and offset by 1.9 here. At d = xmean with ee 0.3,
                ' phi = 1 − 0.7/(1 + e^1.567) ≈ 0.879.
                phi = 1.0 - (1.0 - ee) / (1.0 + Math.Exp(1.9 - (d(i) / xmean) / 3))
                taustar = Math.Pow((d(i) / xmean), -phi)

                tstar = taug / (WATER_WEIGHT * d(i) * kappa)
                'Apply hiding factor
                tstar = tstar / (taucstar * taustar)
                cti(i) = 14.0 * gg_wilcock(tstar)

            End If

        Next i

        For i = 0 To nf - 1
            ' Shared scaling to a concentration.
            cti(i) *= Math.Sqrt(GRAV) * (taug / WATER_WEIGHT) ^ 1.5 / kappa
            cti(i) *= w / q
        Next i
    End Sub
    'Note:  mks input and output units (newtons)
    '********************************************************
    Public Sub enghans_gaeuman(ByVal sed As String, ByVal nf As Integer, _
                      ByVal pp() As Double, ByVal dru() As Double, ByVal drl() As Double, _
                      ByVal d() As Double, ByVal x() As Double, _
                      ByVal q As Double, _
                      ByVal hr As Double, ByVal v As Double, ByVal w As Double, _
                      ByVal sf As Double, _
                      ByVal taug As Double, ByVal tauc As Double, ByVal ee As Double, metric As Boolean, _
                      ByRef cti() As Double)

        'Version of Engelund-Hansen / Gaeuman formula
        'Modification of Gaeuman for sand and silt sizes

        Dim taucstar, taustar, shear, xmean, tstar, sigg, rho As Double
        Dim sum_gaeuman As Double
        Dim extra, osstar As Double
        Dim phi, phip As Double

        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        xmean = find_geo_mean(nf, d, pp)
        sigg = find_sig_g(nf, d, pp, xmean)

        ' This is the same gradation-dependent reference Shields number as gaeuman.
        taucstar = tauc + 0.022 / (1 + Math.Exp(7.1 * (sigg - 1.66)))

        If xmean < TINY Then
            Call err_sub("enghans_wilcock", "dmean too small", 0, 0, 0.0, 0.0)
            Exit Sub
        End If
        rho = 1.65
        shear = WATER_WEIGHT * hr * sf
        ' As in the other enghans variants, this factor makes the sand term depend on the total
        ' stress after scaling.
        extra = 0.05 * v * v / (rho * GRAV) * (shear / taug) ^ 1.5
        sum_gaeuman = 0.0
        For i = 0 To nf - 1
            If d(i) > SAND_LIMIT Then
            Else
                sum_gaeuman += pp(i)
            End If
        Next i

        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                osstar = extra / d(i)

                taustar = d(i) / xmean
                phi = 1.0 - (1.0 - ee) / (1.0 + Math.Exp(1.9 - (d(i) / xmean) / 3))
                taustar = taustar ^ (-phi)

                tstar = taug / (WATER_WEIGHT * d(i) * rho)
                'Apply hiding factor
                tstar /= taucstar * taustar
                Select Case sed
                    Case "GAEUMAN1"
                        ' GAEUMAN1 decides for the whole mixture from the geometric mean: sandy
                        ' sends every class to osstar, and otherwise every class uses the gravel
                        ' curve.
                        If xmean < SAND_LIMIT Then
                            cti(i) = osstar
                        Else
                            cti(i) = 14.0 * (gg_wilcock(tstar))
                        End If
                    Case "GAEUMAN2"
                        If xmean < SAND_LIMIT Or d(i) < SAND_LIMIT Then
                            cti(i) = osstar
                        Else
                            cti(i) = 14.0 * (gg_wilcock(tstar))
                        End If
                    Case "GAEUMAN3"
                        If xmean < SAND_LIMIT And d(i) < SAND_LIMIT Then
                            cti(i) = osstar
                        ElseIf d(i) < SAND_LIMIT Then
                            cti(i) = Math.Max(14.0, osstar) * gg_wilcock(tstar)
                        Else
                            cti(i) = 14.0 * gg_wilcock(tstar)
                        End If
                    Case "GAEUMANC"
                        cti(i) = Math.Max(14.0, osstar) * gg_wilcock(tstar)
                    ' GAEUMANA applies the logistic sand-fraction weight used by PARKERA.
                    Case "GAEUMANA"
                        If d(i) < SAND_LIMIT Then
                            phi = sum_gaeuman
                            phip = -9.53 * (phi + 0.391)
                            phi = 1.0 / (1.0 + Math.Exp(phip))
                            cti(i) = osstar * (phi ^ 1.5)
                        Else
                            cti(i) = 14.0 * gg_wilcock(tstar)
                        End If
                End Select
            End If
        Next i

        For i = 0 To nf - 1
            ' Shared scaling to a concentration.
            cti(i) *= Math.Sqrt(GRAV) * (taug / WATER_WEIGHT) ^ 1.5 / rho
            cti(i) *= w / q
        Next i

    End Sub

    '********************************************************
    Public Sub wu_mixture(ByVal nf As Integer, ByVal pp() As Double, _
                         ByVal dru() As Double, ByVal drl() As Double, _
                         ByVal d() As Double, ByVal x() As Double, ByVal fv() As Double, _
                         ByVal hr As Double, ByVal v As Double, ByVal a As Double, _
                         ByVal w As Double, ByVal sf As Double, _
                         ByVal taug As Double, ByVal tauc As Double, ByVal ee As Double, metric As Boolean, _
                          ByRef cti() As Double)

        'Incorporated from the GSTARS3 code.

        Dim dave, tstar_nat, slopemod, tstar, theta, rho As Double

        ' ecx holds nf + 1 entries; only indices 0 to nf − 1 are filled and read.
        Dim ecx(nf) As Double
        Dim i As Integer

        For i = 0 To nf - 1
            cti(i) = 0.0
        Next i

        dave = 0.5
        ' Median diameter, converted from mm to m or ft.
        dave = 0.001 * diam(nf, pp, dave, dru, drl)
        If metric = False Then dave *= 3.28
        ' Grain Manning coefficient, 0.05 times the median to the 1/6 power. A 0.01 median gives
        ' 0.0232.
        tstar_nat = 0.05 * (dave ^ 0.16666667)

        ' Manning coefficient implied by the flow, rebuilt with CM from depth, slope and velocity.
        slopemod = CM * hr ^ TWOTHD * Math.Sqrt(sf) / v
        ' Grain share of the stress, capped at 1. A grain coefficient of 0.0232 against a flow
        ' value of 0.03 gives 0.774^1.5 ≈ 0.68.
        tstar = (Math.Min(1.0, tstar_nat / slopemod)) ^ 1.5
        Call hiding_exposure(nf, d, pp, ecx)


        For i = 0 To nf - 1
            ' Raising the exposure ratios to −ee gives factors above 1 for fine classes, which
            ' lowers their theta, and below 1 for coarse ones.
            ecx(i) = ecx(i) ^ (-ee)
        Next i


        rho = 1.65
        For i = 0 To nf - 1
            If d(i) < SILT_LIMIT Then
            Else
                ' theta is the class stress relative to the reference Shields value named tauc,
                ' eq_coef(0), after hiding.
                theta = taug / (tauc * d(i) * rho * WATER_WEIGHT * ecx(i))
                ' The bed-load part needs the grain-scaled ratio above 1; the suspended part below
                ' needs only theta above 1 and adds to it.
                If tstar * theta > 1.0 Then
                    cti(i) = 0.0053 * (tstar * theta - 1.0) ^ 2.2
                End If
                If theta > 1.0 Then
                    cti(i) = cti(i) + (0.0000262) * ((theta - 1.0) * _
                             v / fv(i)) ^ 1.74
                End If
            End If
        Next i

        For i = 0 To nf - 1
            ' The dimensionless rate is scaled by sqrt(1.65·g·d³) and then by w/(v·a).
            cti(i) *= Math.Sqrt(rho * GRAV * d(i) ^ 3.0)
            cti(i) *= w / (v * a)
        Next i

    End Sub
    ''' <summary>
    ''' For each class i, ecx(i) compares i's diameter with the pp-weighted diameters around it. Two
    ''' equal fractions of sizes 1 and 3 give 0.6 and 1.667. Scaling every pp by the same constant
    ''' leaves the ratios unchanged.
    ''' </summary>
    Sub hiding_exposure(ByVal nf As Integer, ByVal d() As Double, _
                    ByVal pp() As Double, ByRef ecx() As Double)
        'solve hiding and exposure coefficients
        Dim eW, eS, omeg As Double
        Dim i, j As Integer
        For i = 0 To (nf - 1)
            ecx(i) = 0.0
        Next i
        For i = 0 To (nf - 1)
            eW = 0.0
            eS = 0.0
            For j = 0 To (nf - 1)
                omeg = pp(j) / (d(i) + d(j))
                eW = eW + d(j) * omeg
                eS = eS + d(i) * omeg
            Next j
            ecx(i) = eS / eW
        Next i
    End Sub

    '********************************************************
    Public Sub einstein_stress(ByVal ks As Double, ByVal hr As Double, ByVal v As Double, _
                              ByVal sf As Double, ByRef taug As Double, ByVal nf As Integer, metric As Boolean)
        'Solve Einstein equation iteratively for very wide channel
        'ks is the equivalent sand roughness
        'Step method, using 0.9*hr as initial guess

        Dim hgj As Double = 0.9 * hr
        ' Fixed-point iteration on the grain hydraulic radius. Each step sets u* =
        ' v/(2.5·ln(12.27·h/ks)) and h = u*²/(g·sf), then relaxes with 0.7 new and 0.3 old. With
        ' hr 1, v 1, ks 0.02 and sf 0.001, the first step moves 0.9 to about 0.557.
        Dim j As Integer
        Dim crstep As Double
        Dim relax As Double = 0.7

        For j = 1 To ITMAX
            crstep = hgj
            hgj = v / (2.5 * Math.Log(12.27 * hgj / ks))
            hgj = hgj * hgj / (GRAV * sf)

            'Under-relaxation of the new estimate with the previous step
            hgj = relax * hgj + (1.0 - relax) * crstep
            ' The estimate is capped at hr, so the returned stress never exceeds the total
            ' WATER_WEIGHT·hr·sf.
            hgj = Math.Min(hr, hgj)
            ' Convergence is measured relative to hr: a change below 1e-4 of hr ends the loop.
            If Math.Abs(crstep - hgj) / hr < 0.0001 Then Exit For
            If j = 50 Then
                Call err_sub("einstein_stress", "did not converge", 0, 0, 0.0, 0.0)
            End If
        Next j

        ' taug is computed from whatever estimate the loop ended with, whether or not it
        ' converged.
        taug = WATER_WEIGHT * hgj * sf

    End Sub

    '********************************************************
    Public Function lnofgamma(ByVal x As Double) As Double
        Dim xx(5) As Double
        Dim x1 As Double
        Dim cof(5) As Double
        Dim i As Integer
        ' Constant terms of a rational series for the log of the gamma function of x.
        Dim stp As Double = 2.5066282746310007
        Dim c0 As Double = 1.000000000190015
        Const fpf As Double = 5.5
        Dim ser As Double

        cof(0) = 76.18009172947146
        cof(1) = -86.50532032941678
        cof(2) = 24.01409824083091
        cof(3) = -1.231739572450155
        cof(4) = 0.1208650973866179E-2
        cof(5) = -0.5395239384953E-5

        ' Non-positive arguments show a message and halt at Stop, since the logarithms below need
        ' x > 0.
        If (x <= ZERO) Then
            MsgBox("error in function lnofgamma.")
            Stop
        End If

        ' xx(i) holds x + i + 1, the six denominators of the series.
        xx(0) = x + ONE
        For i = 1 To 5
            xx(i) = xx(i - 1) + ONE
        Next i

        x1 = x + fpf
        x1 = (x + HALF) * Math.Log(x1) - x1
        ser = ZERO
        For i = 0 To 5
            ser += cof(i) / xx(i)
        Next i

        ' The result is (x + 0.5)·ln(x + 5.5) − (x + 5.5) + ln(stp·(c0 + Σ cof/xx)/x).
        Return x1 + Math.Log(stp * (c0 + ser) / x)
    End Function

    '********************************************************
    ' Error function calculated from the incomplete gamma function:
    ' a series for small arguments, a continued fraction otherwise.
    ' Routines adapted from Numerical Recipes.
    ''**********************************************************************
    Public Function errorf(ByVal x As Double) As Double
        Dim ans As Double
        Dim a, b, d, del, txh, txq, xsq, eps, fpmin As Double
        Dim n As Integer
        ' equals(x, 0) is true only for x exactly 0, because otherwise its tolerance is a tiny
        ' fraction of |x|. This also keeps ln(xsq) away from zero.
        If equals(x, 0.0) Then
            ans = 0.0
            Return ans
        End If

        xsq = x * x
        eps = 1.0E-14
        fpmin = 1.0E-30

        ' The series runs below 0.15 on x² and the continued fraction at or above it.
        If (xsq < 0.15) Then
            'Series representation
            a = 0.5
            ' Series for the regularized incomplete gamma with shape 0.5 at x², which equals
            ' erf(|x|). Terms are added until one falls below 1e-14 of the sum or 500 terms have
            ' been used.
            b = 2.0
            txh = b
            For n = 1 To 500
                a = a + 1.0
                txh = txh * xsq / a
                b = b + txh
                If (Math.Abs(txh) < Math.Abs(b) * eps) Then Exit For
            Next
            ans = b * Math.Exp(-xsq + 0.5 * Math.Log(xsq) - lnofgamma(0.5))

        Else
            'Continued fraction representation
            a = xsq + 0.5
            ' Continued fraction for the complement, with fpmin guarding against zero
            ' denominators. It ends when a factor is within 1e-14 of 1, and the result is 1 minus
            ' that complement.
            b = 1.0 / fpmin
            d = 1.0 / a
            txq = d
            For n = 1 To 500
                del = -n * (n - 0.5)
                a = a + 2.0
                d = a + d * del
                If (Math.Abs(d) < fpmin) Then d = fpmin
                b = a + del / b
                If (Math.Abs(b) < fpmin) Then b = fpmin
                d = 1.0 / d
                txh = b * d
                txq = txq * txh
                If (Math.Abs(txh - 1.0) <= eps) Then Exit For
            Next
            ans = 1.0 - Math.Exp(-xsq + 0.5 * Math.Log(xsq) - lnofgamma(0.5)) * txq

        End If

        ' Both branches work on x², so the sign is restored here; erf is odd.
        If (x < 0.0) Then ans = -ans
        errorf = ans

    End Function
    '

    ''********************************************************************************************************
    Function ErrorFunction(ByVal x As Double) As Double
        'Piecewise approximation of the error function
        Dim y As Double
        ' Piecewise polynomial fit on |x|: linear up to 0.15, quadratic to 1.5, linear to 2, then
        ' 1. At 1 it gives 0.8451, and the sign is restored afterward.
        y = Math.Abs(x)
        If y <= 0.15 Then
            ErrorFunction = 1.12838 * y
        ElseIf y <= 1.5 Then
            ErrorFunction = -0.0198 + y * (1.2911 - 0.4262 * y)
        ElseIf y <= 2.0 Then
            ErrorFunction = 0.8814 + 0.0584 * y
        Else : ErrorFunction = 1.0
        End If
        If x < 0.0 Then
            ErrorFunction = -ErrorFunction
        End If
    End Function
    '********************************************************************************
    Function equals(ByVal a As Double, ByVal b As Double) As Boolean
        ' Relative tolerance of 1e-14 of |a|, with 1e-30 used when a is exactly zero.
        Dim tol As Double
        tol = Math.Abs(a) * 1.0E-14
        If tol = 0.0 Then tol = 1.0E-30
        If Math.Abs(a - b) > tol Then
            equals = False
        Else
            equals = True
        End If
    End Function
    '****************************************************************************************************
    Function parker_strain_function(ByVal phi As Double, ByVal sig As Double) As Double
        'Needed for one of the parker sediment transport formulations
        'Local variables
        Dim f_ref, g_ref As Double()
        Dim phi_ref As Double()
        Dim g_int As Double
        Dim f_int As Double
        Dim i As Integer
        Dim sname, message As String

        'Parker values
        phi_ref = New Double() {0.6684, 0.7639, 0.8601, 0.9096, 0.9615, 1.0, 1.055, 1.108, 1.197, 1.302, _
            1.407, 1.529, 1.641, 1.702, 1.832, 1.937, 2.044, 2.261, 2.499, 2.732, _
            2.993, 3.477, 4.075, 4.469, 5.016, 6.158, 7.821, 10.06, 14.38, 19.97, _
            25.79, 38.57, 68.74, 91.95, 231.2, 2320.0}

        ' The three tables run in parallel: f_ref and g_ref give the f and g values at each
        ' phi_ref point, 36 entries each with indices 0 to 35.
        f_ref = New Double() {1.011, 1.011, 1.01, 1.008, 1.004, 0.9997, 0.9903, 0.9789, 0.9567, 0.9273, _
            0.8964, 0.8604, 0.8287, 0.8123, 0.7796, 0.7554, 0.7326, 0.6928, 0.6585, 0.6345, _
            0.615, 0.5877, 0.564, 0.5523, 0.5395, 0.5209, 0.5045, 0.4917, 0.479, 0.4712, _
            0.4668, 0.462, 0.4578, 0.4564, 0.4541, 0.4527}

        g_ref = New Double() {0.8157, 0.8157, 0.8182, 0.8233, 0.8333, 0.8439, 0.8621, 0.8825, 0.9214, 0.9723, _
            1.025, 1.083, 1.13, 1.153, 1.196, 1.225, 1.25, 1.287, 1.313, 1.333, _
            1.352, 1.38, 1.403, 1.414, 1.426, 1.444, 1.458, 1.469, 1.48, 1.486, _
            1.49, 1.493, 1.497, 1.498, 1.499, 1.5}

        ' −1 marks lookup values not yet found; if either stays non-positive, err_sub is called
        ' and the result remains 0.
        f_int = -1.0
        g_int = -1.0
        parker_strain_function = 0.0
        'LOOKUP f AND g values
        If phi <= phi_ref(0) Then
            f_int = f_ref(0)
            g_int = g_ref(0)
        ElseIf phi >= phi_ref(35) Then
            f_int = f_ref(35)
            g_int = g_ref(35)
        End If

        ' The loop finds the first table point at or above phi and interpolates linearly from the
        ' point before. For phi 1.5 the bracket is 1.407 to 1.529, dph ≈ 0.762, f ≈ 0.869, g ≈
        ' 1.069, and the result is about 1 − 0.1225·sig. Above the last point no bracket is found,
        ' so the clamped end values stand.
        i = 1
        Do While i <= 35
            If phi_ref(i) >= phi Then
                'interpolate for between values
                Dim dph As Double = (phi - phi_ref(i - 1)) / _
                                           (phi_ref(i) - phi_ref(i - 1))
                f_int = (1.0 - dph) * f_ref(i - 1) + dph * f_ref(i)
                g_int = (1.0 - dph) * g_ref(i - 1) + dph * g_ref(i)
                Exit Do
            End If
            i += 1
        Loop

        If f_int > 0.0 And g_int > 0.0 Then
            ' sig scales how far the interpolated f departs from 1, normalized by g.
            parker_strain_function = 1.0 + sig * (f_int - 1.0) / g_int
        Else
            sname = "parker_strain_function"
            message = "subroutine failed"
            Call err_sub(sname, message, -1, 0, 0.0, 0.0)
        End If
    End Function

End Module
