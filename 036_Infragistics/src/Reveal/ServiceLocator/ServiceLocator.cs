/*
 * Holds one instance per service, stored under the type's simple Name, so types sharing a Name
 * share a slot and the last AddService wins.
 */
using System;

using Infragistics.Reveal.Core;

namespace Infragistics.Reveal.ServiceLocator
{
    public class ServiceLocator : IServiceLocator
    {
        readonly CPDictionary singletonServices = new CPDictionary();

        public ServiceLocator()
        {
        }

        public void AddService(Type type, Object instance)
        {
            singletonServices[type.Name] = instance;
        }

        public Object GetService(Type type)
        {
            Object instance = singletonServices.Get(type.Name);
            if (instance != null)
                return instance;

            // Throws both when no service was added and when the stored instance is null.
            throw new Exception("No service for " + type);
        }
    }
}
