/*
 * Holds the elements of a block and moves them to and from a stream in three passes over the whole
 * list. The first pass handles each element's plain fields and reflexive headers. The second
 * handles block contents and non-inline reflexive data, and the third handles inline Data and
 * TagReference payloads. As a result, all elements' headers lie together before any child data.
 * ToArray converts the elements to a typed definition array, and Clone deep-copies them.
 */
using System;
using System.Collections.Generic;
using System.Reflection;

namespace TagInterfaceV2
{
    public class ElementArray : List<Definition>, ICloneable
    {
        public Field this[int element, int field]
        {
            get { return this[element][field]; }
            set { this[element][field] = value; }
        }

        public T[] ToArray<T>(T type) where T : Definition, new()
        {
            Type t = type.GetType();

            T[] definitions = new T[Count];

            // The type check looks only at the first element, so the list must not be empty. In
            // the cast path, any element of another type becomes null.
            if (this[0].GetType() == t)
            {
                for (int i = 0; i < Count; ++i)
                    definitions[i] = this[i] as T;

                return definitions;
            }

            ConstructorInfo ctor = t.GetConstructors()[0];
            int Fields = this[0].Count;

            for (int i = 0; i < definitions.Length; ++i)
                definitions[i] = ctor.Invoke(null) as T;

            for (int i = 0; i < definitions.Length; ++i)
                for (int k = 0; k < Fields; ++k)
                    definitions[i][k].FieldValue = this[i, k].FieldValue;

            return definitions;
        }

        internal void Load(EndianReader input)
        {
            foreach (Definition element in this)
                element.Load(input, IOProcess.NoReflexive);

            foreach (Definition element in this)
                element.Load(input, IOProcess.BlockDataBlocks);

            foreach (Definition element in this)
                element.Load(input, IOProcess.BlockDataOther);
        }

        internal void Save(EndianWriter output)
        {
            foreach (Definition element in this)
                element.Save(output, IOProcess.NoReflexive);

            foreach (Definition element in this)
                element.Save(output, IOProcess.BlockDataBlocks);

            foreach (Definition element in this)
                element.Save(output, IOProcess.BlockDataOther);
        }

        public object Clone()
        {
            ElementArray RV = new ElementArray();

            foreach (Definition def in this)
                RV.Add(def.Clone() as Definition);
            return RV;
        }
    }
}
