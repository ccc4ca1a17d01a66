/*
 * Loads the month-end master task list, either from a REST endpoint or from three built-in tasks
 * after a delay, and returns it as a BindingList for Windows Forms binding. Both methods sort by
 * Sequence ascending, so sequences 30, 10, 20 come back as 10, 20, 30.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using BMScommon.Models.MonthEnd;
using RestSharp;


namespace BrariTra.Services
{
    public class MonthEndDataAccessService
    { 
        public async Task<BindingList<MonthEndMasterTask>> GetMonthEndMasterTasksAsync()
        {
            // Left null so that an exception thrown before the assignment below makes the method
            // return null rather than an empty list.
            BindingList<MonthEndMasterTask> monthEndMasterTasks = null;

            try
            {
               var client = new RestClient("https://backend.example/api/");

                var request = new RestRequest("MonthEndMasterTask");

                var response = await client.ExecuteAsync<List<MonthEndMasterTask>>(request);

                // An unsuccessful HTTP response yields an empty list, not null, and shows no
                // message.
                monthEndMasterTasks = response.IsSuccessful ? new BindingList<MonthEndMasterTask>(response.Data.OrderBy(x => x.Sequence).ToList()) : new BindingList<MonthEndMasterTask>();

                return monthEndMasterTasks;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while trying to get list of tasks" + "\n\r" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return monthEndMasterTasks;
            }
        }

        public async Task<BindingList<MonthEndMasterTask>> GetMonthEndMasterTasksFakeAsync()
        {
            var fake = new List<MonthEndMasterTask>();

            fake.Add(new MonthEndMasterTask { Id = 1, Name = "Task #1", Sequence = 10, Summary = "Do This" });
            fake.Add(new MonthEndMasterTask { Id = 2, Name = "Task #2", Sequence = 20, Summary = "Do That" });
            fake.Add(new MonthEndMasterTask { Id = 3, Name = "Task #3", Sequence = 30, Summary = "Do it again..." });

            System.Threading.Thread.Sleep(4000);  // lets force a network or database lag
            // Task.FromResult wraps the already built list, so the await completes at once and the
            // sleep above is the only delay.
            return await Task.FromResult(new BindingList<MonthEndMasterTask>(fake.OrderBy(x=>x.Sequence).ToList()));
        }

    }
}
