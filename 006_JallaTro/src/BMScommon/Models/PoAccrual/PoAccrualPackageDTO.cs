using System;
using System.Collections.Generic;

namespace BMScommon.Models.PoAccrual
{
    /// <summary>
    /// The PO-accrual reconciliation package: its steps, kept in an encrypted XML file and sent to
    /// and read from the web service as JSON. Id is the package version.
    /// </summary>
    public class PoAccrualPackageDTO
    {
        public int Id { get; set; }
        public DateTime LastUpdated { get; set; }
        public List<PoAccrualProcessingStepDTO> PoAccrualProcessingSteps { get; set; } = new List<PoAccrualProcessingStepDTO>();
    }
}
