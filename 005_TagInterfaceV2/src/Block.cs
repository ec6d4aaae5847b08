/*
 * Keeps a block field: a list of elements built from one template Definition. Loading calls
 * LoadReflexive first, which reads the 12-byte header and checks the count. Load then creates that
 * many blank elements and has ElementArray read them. Saving calls SaveReflexive first, which
 * writes the count and a zero placeholder and records where the placeholder sits. Save then
 * patches that placeholder with the position where the elements start. In each pair the second
 * call depends on state that the first call stores.
 */
using System;
using System.IO;
using System.Reflection;

namespace TagInterfaceV2
{
    public class Block : Field
    {
        // Definitions
        public int MaxIndex;
        private Field parentField;
        private Definition definition;

        /// <summary>
        /// Count read by LoadReflexive; Load uses it to create that many blank elements.
        /// </summary>
        private int ElementCount;
        private int relativeOffset;
        private int reflexiveOffset;

        // Accessor Methods
        public Field ParentField
        {
            get { return parentField; }
            set { parentField = value; }
        }
        public Definition Definition
        {
            get { return definition; }
        }

        /// <summary>
        /// Allocates resources for a new instance of the definition type
        /// </summary>
        /// <returns>Instance of this class</returns>
        private Definition NewInstance()
        {
            Definition elem;

            // A template whose class derives directly from Definition is rebuilt by invoking its
            // first public constructor with no arguments. A plain Definition template is instead
            // asked for a blank copy that has the same field types.
            if (definition.GetType().BaseType == typeof(Definition))
            {
                ConstructorInfo ctor = definition.GetType().GetConstructors()[0];
                elem = ctor.Invoke(null) as Definition;
            }
            else
                elem = definition.NewInstance();

            elem.ParentField = parentField;
            return elem;
        }

        /// <summary>
        /// Returnsthe element list
        /// </summary>
        public ElementArray Elements
        {
            get { return elements; }
            set { elements = value; }
        }

        /// <summary>
        /// Returns an element from this class
        /// </summary>
        /// <param name="element">Index of the element to return</param>
        /// <returns>The selected element</returns>
        public Definition this[int element]
        {
            get { return elements[element]; }
        }

        /// <summary>
        /// Returns an element from this class
        /// </summary>
        /// <param name="element">Index of the element to return</param>
        /// <param name="field">Index of the field inbthe element to return</param>
        /// <returns>The selected element</returns>
        public Field this[int element, int field]
        {
            get { return elements[element, field]; }
        }
        public override object FieldValue
        {
            get { return elements; }
            set { elements = value as ElementArray; }
        }

        // Defines Methods
        public void Add()
        {
            elements.Add(NewInstance());
        }
        public void Insert(int element)
        {
            elements.Insert(element, NewInstance());
        }
        public void Duplicate(int element)
        {
            // Appends a deep clone of the chosen element at the end of the list, not next to its
            // source. For example, duplicating index 1 of three elements gives four, with the copy
            // at index 3.
            elements.Add(elements[element].Clone() as Definition);
        }
        public void Delete(int element)
        {
            elements.RemoveAt(element);
        }
        public void DeleteAll()
        {
            elements.Clear();
        }

        // Defines variables
        private ElementArray elements = new ElementArray();

        public Block(Definition def, int max)
            : base()
        {
            isReflexive = true;
            definition = def;
            MaxIndex = max;
            parentField = def.ParentField;
        }
        /// <summary>
        /// Copy constructor: keeps the same template and limit but clones the element list, so
        /// editing the copy's elements leaves the source untouched.
        /// </summary>
        public Block(Block value) : this(value.definition, value.MaxIndex) { elements = value.elements.Clone() as ElementArray; }

        public override object Clone()
        {
            return new Block(this);
        }

        /// <summary>
        /// Discards every current element and refills the list with size blank ones; a size of zero
        /// or less leaves the block empty.
        /// </summary>
        public void Resize(int size)
        {
            elements.Clear();
            for (int i = 0; i < size; i++)
                elements.Add(NewInstance());
        }

        internal override void LoadReflexive(EndianReader input)
        {
            ElementCount = input.ReadInt32();
            // Rejects counts below zero or above MaxIndex before any element is created; for
            // example, 11 with MaxIndex 10 throws.
            if (ElementCount < 0 || ElementCount > MaxIndex)
                throw new InvalidDataException("Block element count " + ElementCount + " is outside the range 0 to " + MaxIndex + ".");
            input.ReadInt32(); // Unknown value
            input.ReadInt32(); // PTR            
        }

        internal override void Load(EndianReader input)
        {
            for (int i = 0; i < ElementCount; i++)
                elements.Add(Definition.NewInstance());
            elements.Load(input);
        }

        internal override void SaveReflexive(EndianWriter output)
        {
            output.Write(elements.Count);
            output.Write(0);
            reflexiveOffset = output.Position;
            output.Write(0);
        }

        internal override void Save(EndianWriter output)
        {
            // Example: if the placeholder is at 0x40 and the writer is at 0x200, then 0x200 is
            // written at 0x40. The writer then returns to 0x200, and the elements follow from
            // there.
            relativeOffset = output.Position;
            output.Position = reflexiveOffset;
            output.Write(relativeOffset);
            output.Position = relativeOffset;
            elements.Save(output);
        }
    }
}
