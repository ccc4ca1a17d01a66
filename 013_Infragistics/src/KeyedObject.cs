/*
 * Base object carrying a string key: CopyTo copies only the key, while Reset and Transition do
 * nothing here.
 */
namespace Infragistics
{
    public class KeyedObject
    {

        public string key;

        public virtual KeyedObject CreateNew()
        {
            return new KeyedObject();
        }
        protected virtual void Reset()
        {
        }
        public virtual void CopyTo(KeyedObject to)
        {
            to.key = this.key;
        }
        public virtual void Transition(KeyedObject next, double percent)
        {
        }
    }
    
}
