using System.Collections.Generic;

namespace SellaVia.ContinuousBeam
{
    public interface IConBeamLoad
    {
        /// <summary>
        /// Moment at x within a field of the given length. x is a double while the length is
        /// decimal.
        /// </summary>
        decimal Mx(decimal fieldLength, double x);
        /// <summary>
        /// Deflection at x within a field of the given length.
        /// </summary>
        decimal w(decimal fieldLength, double x);
    }
}

namespace SellaVia.ContinuousBeam
{
    /// <summary>
    /// Моделиране и изчзисления на равнинни неразрезни греди.
    /// </summary>
    public interface IContinuousBeam
    {
        /// <summary>
        /// Запъване в левия край
        /// </summary>
        bool FixationLeft { get; set; }

        /// <summary>
        /// Запъване в десния край
        /// </summary>
        bool FixationRight { get; set; }

        /// <summary>
        /// Брой точки (край и начало)
        /// </summary>
        int N { get; }

        /// <summary>
        /// Модул на срязване G
        /// </summary>
        decimal G { get; set; }

        /// <summary>
        /// Модул на еластичност E
        /// </summary>
        decimal EModul { get; set; }

        /// <summary>
        /// Инерционен момент Iy
        /// </summary>
        decimal Iy { get; set; }

        /// <summary>
        /// Списък с товар.
        /// </summary>
        List<ConBeamLoad> Loads { get; }

        /// <summary>
        /// Попречни сили е масив
        /// </summary>
        decimal[] Vz { get; }

        /// <summary>
        /// Огъвващи моменти е масив
        /// </summary>
        decimal[] M { get; }

        /// <summary>
        /// Дефиниране на дължина на поле
        /// първата единица е първи от ляво в дясно
        /// </summary>
        /// <param name="index">Първия - 1) </param>
        /// <param name="L">всяка единица</param>
        void SetL(int index, decimal L);

        /// <summary>
        /// Даваме дължината на дадено поле
        /// </summary>
        /// <param name="index">Първия - 1)</param>
        /// <returns>дължината на всяка единица</returns>
        decimal GetL(int index);

        /// <summary>
        /// Сума на опорните реакции
        /// </summary>
        decimal SumVz { get; }

        /// <summary>
        /// Sizes the model for n points. Field lengths and loads are expected after this call.
        /// </summary>
        void Init(int n);

        void Calculation();

        /// <summary>
        /// Добавя товар в списък
        /// </summary>
        /// <param name="Load"></param>
        void AddLoad(ConBeamLoad Load);

        /// <summary>
        /// Checks the model before Calculation.
        /// </summary>
        void CheckInputValues();

        //-----------
        decimal FieldM(int index, double x);

        /// <summary>
        /// Extreme moment in a field. x receives its position.
        /// </summary>
        decimal exM(int index, out double x);

        decimal FieldV(int index, double x);

        decimal Field_w(int index, double x);

        /// <summary>
        /// Extreme deflection in a field. x receives its position.
        /// </summary>
        decimal exW(int index, out double x);

        /// <summary>
        /// Largest absolute deflection over all fields, with the field index and position returned
        /// through the out parameters.
        /// </summary>
        decimal GetAbsMax_w(out int fieldIndex, out double x);
    }
}
