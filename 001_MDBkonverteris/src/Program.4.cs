using System;
using static System.Net.Mime.MediaTypeNames;
using Microsoft.Office.Interop.Excel;
using static System.Console;
using static System.Runtime.InteropServices.JavaScript.JSType;

public partial class Program
{
}

/// <summary>
/// Values are implicit, from 0 in declaration order; inserting or reordering members renumbers
/// later ones.
/// </summary>
internal enum Column
{
    /// <summary>
    /// eile is 0, pav2 is 27.
    /// </summary>
    eile,
    prikl,
    tipas,
    grupe,
    pavad,
    kodas,
    spalva,
    sistema,
    tiekejas,
    vnt,
    matas,
    ilgis,
    kaina,
    plotis,
    aukstis,
    plotas,
    perimetras,
    gsvoris,
    ssvoris,
    bsvoris,
    uw,
    com1,
    com2,
    com3,
    com4,
    com5,
    pav1,
    pav2,
}
