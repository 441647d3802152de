-- The tables and columns that clsDBLogic reads and writes, with the four store fields.
CREATE TABLE Setup_Sex (
    SexCode nvarchar(10) NOT NULL PRIMARY KEY,
    TypeNumber int NOT NULL
);

CREATE TABLE Animal_Animals (
    AnimalGUID uniqueidentifier NOT NULL PRIMARY KEY,
    AnimalTag nvarchar(50) NULL,
    DamGUID uniqueidentifier NULL,
    SexCode nvarchar(10) NULL,
    DateOfBirth datetime NULL,
    ProgenyMLBScores nvarchar(255) NULL,
    ProgenyMLBAvg float NULL,
    SiblingMLBScores nvarchar(255) NULL,
    SiblingMLBAvg float NULL
);

CREATE TABLE Setup_TraitCodes (
    TraitCodeGUID uniqueidentifier NOT NULL PRIMARY KEY,
    TraitCode nvarchar(20) NOT NULL,
    BGC nvarchar(20) NOT NULL
);

CREATE TABLE Animal_Traits (
    AnimalGUID uniqueidentifier NOT NULL,
    TraitCodeGUID uniqueidentifier NOT NULL,
    TraitValue text NULL,
    TraitDate datetime NULL
);
