/*
 * Plain data holder for a named SQL query text with its type label, a summary explanation and
 * internal notes; it has no behavior of its own.
 */
using Dapper;
using Dapper.Contrib.Extensions;
using System;
using System.ComponentModel.DataAnnotations;

namespace BravoBex.RevealDashboards
{
    public class TorsatraSqlView
    {
        public string Query { get; set; }

        public string Name { get; set; }

        public string Type { get; set; } //Views, UDF, or STP

        public string Explanation { get; set; } //Summary Explanation

        public string InternalNotes { get; set; }
    }
}
