using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.SQLite;
using System.Drawing;
using System.Linq;
using BMScommon;
using Dapper;

namespace BravoBex.LogicExtender
{
    /// <summary>
    /// One extra SQL query of a grid (the logic extender for grids): the columns it returns are added
    /// to the grid from StartingColumnPosition on.
    /// </summary>
    public class ExtendedQueryForGrid
    {
        public int Id { get; set; }
        public string GridName { get; set; }
        public string GridFriendlyName { get; set; }
        public int StartingColumnPosition { get; set; } = 100;
        public string Query { get; set; }
        public string QueryDescription { get; set; }
        public bool IsActive { get; set; } = true;
        public string HtmlColor { get; set; } = ColorTranslator.ToHtml(Color.LimeGreen);

        public Color BackGroundColor
        {
            get => ColorTranslator.FromHtml(HtmlColor);
            set => HtmlColor = ColorTranslator.ToHtml(value);
        }
    }

    /// <summary>
    /// The extra queries of one grid, kept in the table ExtendedQueriesForGrid of the config database.
    /// </summary>
    public class ExtendedQueriesForGrid
    {
        private const string CreateTable = "CREATE TABLE IF NOT EXISTS ExtendedQueriesForGrid (Id INTEGER PRIMARY KEY AUTOINCREMENT, GridName TEXT, GridFriendlyName TEXT, StartingColumnPosition INTEGER, Query TEXT, QueryDescription TEXT, IsActive INTEGER, HtmlColor TEXT)";

        public BindingList<ExtendedQueryForGrid> Queries { get; set; } = new BindingList<ExtendedQueryForGrid>();

        /// <summary>The Ids of the rows being deleted, set by the grid before it deletes them.</summary>
        public List<int> AuxIdsFlaggedForDeletion { get; set; } = new List<int>();

        /// <summary>Replaces Queries with the grid's queries from the config database.</summary>
        public void LoadFromSqlite(string gridName)
        {
            using (IDbConnection cnn = new SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection))
            {
                cnn.Open();
                cnn.Execute(CreateTable);
                Queries = new BindingList<ExtendedQueryForGrid>(cnn.Query<ExtendedQueryForGrid>("SELECT * FROM ExtendedQueriesForGrid WHERE GridName = @gridName ORDER BY StartingColumnPosition", new { gridName }).ToList());
            }
        }

        /// <summary>Inserts the new queries (Id 0, which then get their Id) and updates the others.</summary>
        public void SaveToSqlite()
        {
            using (IDbConnection cnn = new SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection))
            {
                cnn.Open();
                cnn.Execute(CreateTable);
                foreach (var q in Queries)
                {
                    if (q.Id == 0)
                        q.Id = cnn.ExecuteScalar<int>("INSERT INTO ExtendedQueriesForGrid (GridName, GridFriendlyName, StartingColumnPosition, Query, QueryDescription, IsActive, HtmlColor) VALUES (@GridName, @GridFriendlyName, @StartingColumnPosition, @Query, @QueryDescription, @IsActive, @HtmlColor); SELECT last_insert_rowid();", q);
                    else
                        cnn.Execute("UPDATE ExtendedQueriesForGrid SET GridName = @GridName, GridFriendlyName = @GridFriendlyName, StartingColumnPosition = @StartingColumnPosition, Query = @Query, QueryDescription = @QueryDescription, IsActive = @IsActive, HtmlColor = @HtmlColor WHERE Id = @Id", q);
                }
            }
        }

        /// <summary>Deletes the queries with these Ids (rows never saved have Id 0 and are not stored).</summary>
        public void DeleteFromSqlite(List<int> ids)
        {
            using (IDbConnection cnn = new SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection))
            {
                cnn.Open();
                cnn.Execute(CreateTable);
                cnn.Execute("DELETE FROM ExtendedQueriesForGrid WHERE Id IN @ids", new { ids });
            }
        }
    }
}
