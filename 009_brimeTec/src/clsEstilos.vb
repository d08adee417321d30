Imports funGene
Imports funGDI
Imports funGDI.funGDI
