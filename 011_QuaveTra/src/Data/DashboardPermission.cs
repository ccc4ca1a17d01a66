/*
 * Pairs a dashboard title with a user id to record access, the two together forming a composite
 * key, and supplies a list whose Add checks both values before storing them.
 */
namespace QuaveTra.Data;

using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Diagnostics.CodeAnalysis;

public class DashboardPermission
{
    [Required(ErrorMessage = "Title is required.")]
    [Key]
    [Column(Order = 1)]
    [Display(Name = "Dashboard Title")]
    public string DashboardTitle { get; set; }

    [Required(ErrorMessage = "UserID is required.")]
    [Key]
    [Column(Order = 2)]
    [Display(Name = "User Id")]
    public string UserId { get; set; }

}
/// <summary>
/// Just a list of Dashboard permissions.
/// </summary>
public class DashboardPermissions : List<DashboardPermission>
{
    /// <summary>
    /// Add a permission to the dashboard.
    /// </summary>
    /// <param name="value"></param>
    /// <exception cref="ArgumentException"></exception>
    public new void Add(DashboardPermission value)
    {

        // Only null is rejected, so an empty string passes; calls made through the List base type
        // skip this Add, since it hides rather than overrides the base method.
        if (value.DashboardTitle == null)
        {
            throw new ArgumentException("Title can't be empty");
        }
        if (value.UserId == null)
        {
            throw new ArgumentException("User can't be empty");
        }

        try
        {
            base.Add(value);
        }
        catch (Exception ex)
        {

            // Any failure from the base list comes back as ArgumentException carrying only the
            // original message.
            throw new ArgumentException(ex.Message);
        }
    }
}
