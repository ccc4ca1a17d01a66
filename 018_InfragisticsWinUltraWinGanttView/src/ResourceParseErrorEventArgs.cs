using System;
using System.Collections.Generic;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Provides data for the <see cref="UltraGanttView.ResourceParseError"/> event.
	/// </summary>
	public class ResourceParseErrorEventArgs : TaskEventArgs
	{
		#region Private/Internal Members

		/// <summary>
		/// Defaults to false, so no prompt is asked for unless a handler sets it.
		/// </summary>
		private bool promptUser;
		private string[] keys;
		private List<Owner> newOwners;
		/// <summary>
		/// Defaults to true, so the new owners are to be added unless a handler clears this.
		/// </summary>
		private bool addNewOwners = true;
		private string invalidText = string.Empty;

		#endregion //Private/Internal Members

		#region Constructor

		/// <summary>
		/// Initializes an instance of the <see cref="ResourceParseErrorEventArgs"/> class with the specified properties.
		/// </summary>
		/// <param name="task">Associated <see cref="Task"/>.</param>
		/// <param name="invalidText"><see cref="InvalidText"/> for which a new owner is to be created.</param>
		/// <param name="keys">The property keys corresponding to the <see cref="Infragistics.Win.UltraWinSchedule.TaskAssignment"/> elements collection to which the new owner is to be added.</param>
		public ResourceParseErrorEventArgs(Task task, string invalidText, string[] keys)
			: base(task)
		{
			this.invalidText = invalidText;
			this.keys = keys;
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Returns a fresh copy on each call, so callers cannot change the stored array; throws
		/// when keys is null.
		/// </summary>
		internal List<string> Keys
		{
			get { return new List<string>(this.keys); }
		}

		/// <summary>
		/// Gets an invalid string for which a new owner is to be added to <see cref="NewOwners"/> collection.
		/// </summary>
		public string InvalidText
		{
			get { return this.invalidText; }
		}

		/// <summary>
		/// Gets/Sets if the end user is to be prompted whether a new owner should be created for the invalid string.
		/// </summary>
		public bool PromptUser
		{
			get { return this.promptUser; }
			set { this.promptUser = value; }
		}

		/// <summary>
		/// Gets/Sets whether the new owners are to be added to the associated owners collection.
		/// </summary>
		public bool AddNewOwners
		{
			get { return this.addNewOwners; }
			set { this.addNewOwners = value; }
		}

		/// <summary>
		/// Gets a collection of <see cref="Infragistics.Win.UltraWinSchedule.Owner"/> objects that will be added to the associated task's owners collection.
		/// </summary>
		public List<Owner> NewOwners
		{
			// Built lazily on first access and cached, so later changes to the list by a handler
			// are kept.
			get
			{
				if (this.newOwners == null)
				{
					this.newOwners = new List<Owner>(0);

					// Duplicate check ignores case, so " Bob", "bob" and "BOB " give one owner
					// named after the first trimmed form.
					Dictionary<string, object> keyDictionary = new Dictionary<string, object>(StringComparer.InvariantCultureIgnoreCase);

					// A null or empty key array yields an empty list, never null.
					if (this.keys != null && 0 < this.keys.Length)
					{
						foreach (string k in this.keys)
						{
							// Trimming before the duplicate check makes keys differing only by
							// outer spaces collapse into one; a null entry would throw here.
							string key = k.Trim();

							if (!keyDictionary.ContainsKey(key))
							{
								keyDictionary.Add(key, null);
								Owner owner = new Owner(key);
								owner.Name = key;
								this.newOwners.Add(owner);
							}
						}

					}
				}
				return this.newOwners;
			}
		} // NewOwner

		#endregion //Properties
	}
}
