using System;
using System.ComponentModel.DataAnnotations;

namespace BMScommon.Models.PoAccrual
{
    /// <summary>
    /// One reconciliation step: a query run for the chosen period, with its explanation and notes
    /// (HTML) and the rows and amount of its last run.
    /// </summary>
    public class PoAccrualProcessingStepDTO
    {
        public int Id { get; set; }
        public DateTime LastModified { get; set; }
        public int Sequence { get; set; }
        [Required]
        public string Name { get; set; }
        [Required]
        public string Query { get; set; }
        public string Explanation { get; set; }
        public string InternalNotes { get; set; }
        public string SpecialInstructions { get; set; }
        public int? RecordsAffected { get; set; }
        public decimal? Amount { get; set; }
        public string DevStatus { get; set; }

        /// <summary>Throws a ValidationException when a required member is empty.</summary>
        public void Validate()
        {
            Validator.ValidateObject(this, new ValidationContext(this), true);
        }
    }
}
