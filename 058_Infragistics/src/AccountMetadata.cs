/*
 * Holds an account's id and name, set directly or read from the "id" and "name" keys of a JSON
 * object, while subclasses supply the account type and description.
 */
using Requests;
using System.Runtime;

namespace Infragistics
{
    public abstract class AccountMetadata
    {
        public abstract AccountType AccountType { get; }
        private CPJSONObject json;
        public CPJSONObject Json
        {
            get => json;
            set => json = value;
        }
        public string Id { get; set; }
        public string Name { get; set; }

        public abstract string GetAccountDescription();

        public AccountMetadata(string id, string name)
        {
            Id = id;
            Name = name;
        }

        /// <summary>
        /// Keeps the source JSON so that Json returns it, whereas the id-and-name constructor
        /// leaves Json null.
        /// </summary>
        public AccountMetadata(CPJSONObject json)
        {
            this.json = json;
            Id = json.ResolveStringForKey("id");
            Name = json.ResolveStringForKey("name");
        }
    }
}
